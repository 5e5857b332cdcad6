' Reads database connection settings from the asn configuration file and walks a GAEB 2000 XML
' document, filling form fields through a dispatcher driven by a phase number. jalrinex_asn_read
' scans the asn file for the [PATHS] section and its $DATK entry, picks Oracle, MSS or ODBC from
' that entry and hands it to conn_daten, which splits out service, user and password.
' GAEB_read_all recurses over the XML nodes, sending each element to chk_gaeb and each attribute
' or text value to chk_wert. Both dispatch on a shared phase passed ByRef, so changes made deep in
' the recursion persist, and the element name that the phase handlers leave in element_last
' decides where chk_wert stores the next value.
Option Explicit On 

Imports System.Data.OracleClient
Imports System.Collections.Generic
Imports System.Xml
Imports System.Drawing

Imports System


Imports System.IO
Imports System.Runtime.InteropServices
Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"

#End Region

    ''' <summary>
    ''' Checked by chk_wert right after the frm_DA84 dialog closes; when it is True the GAEB read
    ''' stops with False.
    ''' </summary>
    Public da84_cancel As Boolean

    ''' <summary>
    ''' Sets the database type flags, the connection data and proto_Pfad from the asn file; returns
    ''' False after showing a message if the file cannot be opened or the [PATHS] section or its
    ''' $DATK entry is not found.
    ''' </summary>
    Public Function jalrinex_asn_read() As Boolean
        jalrinex_ok = False
        Dim sektion As String = "DB"

        Dim ergebnis_anz As Integer

        Dim puffer As String
        Dim help As String
        Dim pfad1 As String
        ' Same file number as the literal 4 passed to FileClose further down; both must change
        ' together.
        Const Number = 4

        'hole oeffnungspfad aus asn :

        help = " in der jalrinex.ini fehlt im Abschnitt [" & sektion & "] der Eintrag "

        ' Pre-filled buffer for IniLesen, which writes the value into it; the text is later cut at
        ' the first Chr(0).
        puffer = New String(" "c, 1024)

        'asn-Pfad holen:
        pfad1 = "BAR_ASN"


        Try
            FileOpen(Number, BAR_ASN_Pfad, OpenMode.Input)
        Catch err As Exception
            MessageBox.Show(err.Message & vbNewLine & vbNewLine & _
           "Im asn-File ist im Abschnitt -->[Logicals]" & vbNewLine & _
           vbTab & " der Eintrag --> ""asn="" falsch.")
            Return False
        End Try

        ' help still holds the message text at this point, so the loop is always entered; each
        ' field read is upper-cased before the comparison, and lines starting with ";" count as
        ' comments and are blanked.
        While help <> "[PATHS]"

            Try
                ' Reaching end of file without finding [PATHS] throws here and ends the read with
                ' False.
                Input(Number, help)
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbNewLine & vbNewLine & _
                "Das asn-File ist defekt: im Abschnitt -->[Logicals]" & vbNewLine & _
                vbTab & " fehlt der Eintrag --> ""asn="" oder ist falsch.")
                FileClose(Number)
                Return False
            End Try

            'ueberlesen:
            help = help.ToUpper

            If Mid(help, 1, 1) = ";" Then
                help = ""
            End If

        End While

        Try
            Input(Number, help)

            ' Searches on within [PATHS] for the field starting with $DATK; running off the end of
            ' the file throws and lands in the Catch below.
            While Not (help Like "$DATK*")

                Input(Number, help)
                If Mid(help, 1, 1) = ";" Then
                    help = ""
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & vbNewLine & "Im asn-File fehlt im Abschnitt -->[PATHS] der Eintrag --> ""$DATK="".")
            FileClose(Number)
            Return False
        End Try
        ' Oracle is tested first, so an entry containing both ORA and MSS is treated as Oracle;
        ' anything else falls back to ODBC.
        If help Like "*ORA*" Then
            len_lt = len_lt_ora
            ora = True
        ElseIf help Like "*MSS*" Then
            MSS = True
            len_lt = len_lt_MSS
            KZ_EFB_POS = CStr(MSS_FALSE)
        Else
            ODBC = True

        End If

        ' help is passed ByRef and comes back with the password masked, so it must not be used for
        ' the connection afterwards.
        conn_daten(help)
        FileClose(4)

        sektion = "LOGICALS"
        pfad1 = "ARCHIV"
        ergebnis_anz = IniLesen(sektion, pfad1, "", puffer, 200, BAR_ASN_Pfad)
        ' IniLesen returns the number of characters found; only a value longer than one character
        ' replaces proto_Pfad.
        If ergebnis_anz > 1 Then
            proto_Pfad = Microsoft.VisualBasic.Left(puffer, InStr(puffer, Chr(0)) - 1)
        End If
        'proto immer auf PRO:User_form setzen:
        sektion = "LOGICALS"
        pfad1 = "WINDRU_NEU"
        ergebnis_anz = IniLesen(sektion, pfad1, "", puffer, 200, BAR_ASN_Pfad)
        ' Only the presence of WINDRU_NEU matters, not its value: the log file name becomes
        ' user_form.txt inside the ARCHIV folder read just before.
        If ergebnis_anz > 1 Then
            proto_Pfad = proto_Pfad & "\" & benutzer & "_" & Me.Name & ".txt"
        End If

        Return True

    End Function


    ''' <summary>
    ''' Expects text of the form prefix:service|user|password. Example: "$DATK=ORA:PROD|usr|pw"
    ''' gives Service_ibs "PROD", KA_BENUTZER "usr" and pwd "pw". Returns False when a pipe is
    ''' missing or sits at the start of a part, leaving the later fields unset.
    ''' </summary>
    Public Function conn_daten(ByRef _tmp As String) As Boolean
        Dim post_tmp As String
        post_tmp = _tmp
        Dim n1 As Integer
        Dim n2 As Integer
        Dim n3 As Integer
        'Connectdaten aus asn holen:
        If _tmp.IndexOfAny("|") < 0 Then
            Return False
        End If
        ' For MSS the part between the first colon and the first pipe has its own colon: with
        ' "MSS:srv:db|usr|pw" conn_string_ibs is "srv:db" and Service_ibs is "srv".
        If MSS Then
            n1 = _tmp.IndexOfAny(":")
            n2 = _tmp.IndexOfAny("|")
            ' Mid is 1-based while IndexOfAny is 0-based, hence the +2 to start just after the
            ' colon and the length n2-n1-1 to stop before the pipe.
            conn_string_ibs = Mid(_tmp, n1 + 2, n2 - n1 - 1)
            n2 = conn_string_ibs.IndexOfAny(":")
            Service_ibs = Mid$(conn_string_ibs, 1, n2)
        Else
            n1 = _tmp.IndexOfAny(":")
            n2 = _tmp.IndexOfAny("|")
            Service_ibs = Mid$(_tmp, n1 + 2, n2 - n1 - 1)
        End If

        n1 = _tmp.IndexOfAny(":")
        n2 = _tmp.IndexOfAny("|")

        If n2 = 0 Then
            Return False
        End If

        n3 = _tmp.Length

        ' Keeps everything after the first pipe, e.g. "usr|pw"; asking Mid for more characters
        ' than remain simply returns the rest.
        _tmp = Mid$(_tmp, n2 + 2, n3)

        n2 = _tmp.IndexOfAny("|")

        'end wenn kein ibs
        If n2 <= 0 Then
            Return False
        End If

        KA_BENUTZER = Mid$(_tmp, 1, n2)
        n2 = _tmp.IndexOfAny("|")
        If n2 = 0 Then
            Return False
        End If
        n3 = _tmp.Length
        ' Everything after the second pipe becomes the password, so further pipes stay part of it.
        pwd = Mid$(_tmp, n2 + 2, n3)

        ' Overwrites the caller's string with the password masked.
        _tmp = ":" & Service_ibs & "|" & KA_BENUTZER & "|xxxxxxxxxx"

        Return True

    End Function

    ''' <summary>
    ''' Depth-first walk: returns False as soon as any element, attribute or child fails, which
    ''' unwinds the whole recursion. Node types other than element and text are passed over with
    ''' True.
    ''' </summary>
    Public Function GAEB_read_all(ByVal node As XmlNode, ByVal depth As Integer, _
    ByRef tiefe As Integer, ByRef phase As Integer) As Boolean
        Dim retval As Boolean = True


        'ab hier in Schleife ussetzen:
        Select Case node.NodeType
            Case XmlNodeType.Element
                tiefe = depth
                ' While ueberlesen is set, elements are skipped until one appears again at
                ' ueberlesen_tiefe; that element only ends skip mode and is not itself passed to
                ' chk_gaeb.
                If ueberlesen Then
                    If ueberlesen_tiefe = tiefe Then
                        ueberlesen = False
                    End If

                Else
                    retval = chk_gaeb(phase, node.Name, tiefe, "")
                End If
                If retval = False Then
                    Return False
                End If

                If Not node.Attributes Is Nothing Then

                    For Each attribute As XmlAttribute In node.Attributes
                        ' Attributes go through the same value path as text, so a handler sees an
                        ' element's attributes before its child text.
                        If Not ueberlesen Then
                            retval = chk_wert(phase, attribute.Name, attribute.Value, depth) 'wert von edit aus in liste übernehmen
                            If attribute.Name = "pan" And hinweis_gefunden And System.Diagnostics.Debugger.IsAttached Then
                                Stop
                            End If
                        End If
                        If retval = False Then
                            Return False
                        End If
                    Next
                End If

                If node.HasChildNodes Then
                    For Each child As XmlNode In node.ChildNodes
                        retval = True
                        ' Children are one level deeper; phase and tiefe are shared ByRef, so a
                        ' phase change made by one child applies to all later siblings.
                        retval = GAEB_read_all(child, depth + 1, tiefe, phase)
                        If retval = False Then
                            Return False
                        End If
                    Next
                End If
            Case XmlNodeType.Text

                If Not ueberlesen Then
                    retval = chk_wert(phase, node.Name, node.Value, depth)
                End If
                If retval = False Then
                    ' A failed text value also sets abbruch besides returning False.
                    abbruch = True
                End If

        End Select
        Return retval

    End Function
    ''' <summary>
    ''' Advances phase at each element of depth 1, handles a few section markers, then hands the
    ''' element to the handler of the current phase, which may switch phase again. Phase 9 is the
    ''' temporary text mode whose previous phase is kept in phase_alt.
    ''' </summary>
    Public Function chk_gaeb(ByRef phase As Integer, ByVal element As String, ByVal tiefe As Integer, ByVal wert As String) As Boolean

        Dim retval As Boolean = True

        ' With the root at depth 0, each top-level section moves on by one phase, e.g. GAEBInfo to
        ' 1 and PrjInfo to 2; phase 9 is not advanced here.
        If tiefe = 1 Then
            If phase = 9 Then
            Else
                ' Leaving phase 1 means the info block is complete, so the version check runs
                ' before the project data is read.
                If phase = 1 Then
                    retval = chk_phase_info()
                    If retval = False Then
                        Return False
                    End If
                End If
                phase = phase + 1
            End If
        End If


        'einleseberechtigung:
        Select Case element
            Case "Remark"
                hinweis_gefunden = True
            Case "QtySplit"
            Case "Itemlist"
                hinweis_gefunden = False
                sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                ' Each array is reset to a single empty element, since New String(0) {} has upper
                ' bound 0.
                Me.gruwa_gruppe = New String(0) {}
                Me.gruwa_lfdnr = New String(0) {}
                phase = 6
                kabpos_stufe = 0

            Case "Description"
            Case "BoQCtgy"
                hinweis_gefunden = False
                sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                ' A new category seen while still at position level with kabpos_stufe 0 drops back
                ' to the level phase 5.
                If phase = 6 And kabpos_stufe = 0 Then
                    phase = 5
                End If


        End Select


        Select Case phase
            Case 9
                If element = "span" Then
                    retval = phase_789_text(phase, element, wert)
                Else
                    ' Any element other than span ends text mode: the saved phase is restored and
                    ' the element is processed again under it. That call's result is discarded,
                    ' and at depth 1 the restored phase is advanced once more.
                    phase = phase_alt
                    Me.vortext = False
                    chk_gaeb(phase, element, tiefe, wert)
                End If

            Case 8
                retval = phase_789_text(phase, element, wert)
                If retval = False Then
                    Return False
                End If

            Case 7
                'zeilen erst in 7 beendet:
                retval = phase_789_text(phase, element, wert)
                ' phase_789_text may change phase; only when it has moved on to something other
                ' than 7 or 5 is the pending text closed by wert_789_text with an empty value.
                If phase = 7 Or phase = 5 Then
                    'end wenn wieder phase 5 erreicht
                    'dann steht array im Kopf:
                Else
                    retval = wert_789_text(phase, element, "")
                End If

            Case 6
                retval = phase_6_pos(phase, element)

            Case 5
                retval = phase_5_stufe(phase, element)
            Case 4
                retval = phase_4_STRUKTUR(phase, element)

            Case 3
                retval = phase_3_LV(phase, element)
                If element = "DP" And wert = "84" Then
                    Stop
                End If
            Case 2
                ' vortext makes the project phase route elements to the text handlers; after a
                ' span the text is stored through the level handler instead.
                If vortext Then
                    retval = phase_789_text(phase, element, wert)
                    If element_last = "span" Then
                        retval = wert_5_stufe(phase, element, wert)
                    Else
                        retval = wert_789_text(phase, element, "")
                    End If
                Else
                    retval = phase_2_PROJEKT(phase, element)
                End If

            Case 1
                retval = phase_1_INFO(phase, element)

            Case 0
                retval = phase_0_GAEB(phase, element)
                If retval = False Then
                    Return False
                End If

            Case Else

        End Select

        Return retval


    End Function
    ''' <summary>
    ''' Stores attribute and text values according to phase and element_last. Values are ignored
    ''' unless the phase handler left a name in element_last, except for ID attributes which are
    ''' always kept.
    ''' </summary>
    Public Function chk_wert(ByRef phase As Integer, ByVal element As String, ByRef _wert As String, ByVal depth As Integer) As Boolean
        Dim retval As Boolean = True

        If element = "ID" Then
        Else
            If element_last = "" Then
                Return True
            End If
        End If
        Dim wert As String = _wert

        ' A DP value of 84 opens the frm_DA84 dialog before the value is processed further.
        If element_last = "DP" And wert = "84" Then
            frm_DA84.ShowDialog()
            If da84_cancel = True Then
                Return False
            End If
        End If

        Select Case phase
            Case 9, 8, 7
                ' And binds tighter than Or, so ohne_rtf only decides for style; #text, Kind and
                ' MarkLbL are handled whatever its value.
                If element = "#text" Or element = "Kind" Or element = "MarkLbL" _
                Or element = "style" And ohne_rtf = False Then
                    If element = "style" Then
                        rtf_umsetzen(wert)
                    Else
                        retval = wert_789_text(phase, element, wert)
                    End If
                End If
            Case 6
                If element <> "ID" Then
                    retval = wert_6_pos(phase, element, wert)
                    If retval = False Then
                        Return False
                    End If
                Else
                    ' The ID of a position is kept both as position_ID and as the current XML_ID;
                    ' in phase 5 the same happens with stufe_ID.
                    position_ID = wert.ToString
                    XML_ID = wert.ToString
                End If
            Case 5
                If element <> "ID" Then
                    'kabstufe
                    retval = wert_5_stufe(phase, element, wert)
                Else
                    stufe_ID = wert.ToString
                    XML_ID = wert.ToString
                End If

            Case 4
                retval = wert_4_STRUKTUR(phase, element, wert)

            Case 3
                retval = wert_3_LV(phase, element, wert)

            Case 2
                retval = wert_2_PROJEKT(phase, element, wert)

            Case 1
                retval = wert_1_INFO(phase, element, wert)

            Case 0
                retval = wert_0_GAEB(phase, element, wert)

                If retval = False Then
                    Return False
                End If

            Case Else
        End Select

        Return retval


    End Function


#Region "phasen"
    ''' <summary>
    ''' The root element must be GAEB; any other name shows a message and returns False, which stops
    ''' the whole walk.
    ''' </summary>
    Public Function phase_0_GAEB(ByVal phase As Integer, ByVal element As String) As Boolean


        Select Case element
            Case "GAEB"
                phase_name = element
                element_last = element.ToString

                Return True
            Case Else
                'raus:
                element_last = ""
                MessageBox.Show("Die Datei: " & jalrinex_Pfad & vbNewLine & vbNewLine & _
                "enthält kein Basiselement ""GAEB""" & vbTab & "sondern:" & vbTab & element)
                Return False

        End Select
    End Function
    ''' <summary>
    ''' Accepts the xmlns attribute without checking it; always returns True.
    ''' </summary>
    Public Function wert_0_GAEB(ByVal phase As Integer, ByVal element As String, ByVal wert As String) As Boolean

        Select Case element_last
            Case "GAEB"
                If element = "xmlns" Then
                    'kein Test
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Stores the current info element in element_last so wert_1_INFO knows which field the
    ''' following text belongs to; unknown elements clear it so their values are dropped.
    ''' </summary>
    Public Function phase_1_INFO(ByVal phase As Integer, ByVal element As String) As Boolean

        Select Case element
            Case "GAEBInfo"
                name_phase1 = element.ToString
            Case "Version", "VersDate", "Date", "Time", "ProgSystem", "Certific"

                element_last = element.ToString
            Case Else
                element_last = ""
                'return false ?, evt hinweis , das element xy fehlt -oder unbek.
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Zertifikat is only ever set to True here, and only for the exact value "Available".
    ''' </summary>
    Public Function wert_1_INFO(ByVal phase As Integer, ByVal element As String, ByVal wert As String) As Boolean
        Select Case element_last
            Case "Version"
                GAEB_Version = wert.ToString
                tb_version.Text = wert.ToString
            Case "VersDate"
                GAEB_Version_vom = wert.ToString

            Case "Date"
                tb_date.Text = wert.ToString
            Case "Time"
                Tb_time.Text = wert.ToString
            Case "ProgSystem"
                ProgSystem = wert.ToString
            Case "Certific"
                If wert.ToString = "Available" Then
                    Zertifikat = True
                End If

        End Select
        Return True
    End Function
    ''' <summary>
    ''' Version "3.1" passes silently. Any other version asks the user; Yes returns True and No
    ''' returns False, showing a second message for newer versions.
    ''' </summary>
    Public Function chk_phase_info() As Boolean
        'hinweis auf andere Version:
        If tb_version.Text = "3.1" Then
            Return True
        Else
            Dim zusatz_1 As String = ""
            Dim zusatz_2 As String = ""
            Dim ergebnis As DialogResult
            Dim retval As Boolean

            ' Plain string comparison, not numeric: "3.2" counts as newer, but "10" counts as
            ' older than "3.1" because "1" sorts before "3", and an empty version also counts as
            ' older.
            If tb_version.Text > "3.1" Then
                zusatz_1 = "NOCH"
            End If
            If tb_version.Text < "3.1" Then
                zusatz_2 = "mehr"
            End If
            Dim zertifikat_Ja_nein As String
            zertifikat_Ja_nein = "Nein"
            If Zertifikat = True Then
                zertifikat_Ja_nein = "Ja"
            End If

            ergebnis = MessageBox.Show("Die Version " & tb_version.Text & " der GAEB 2000(XML)-Datei: " & GAEB_Version_vom & _
            vbNewLine & "wird " & zusatz_1 & " nicht " & zusatz_2 & " unterstützt. " & vbNewLine & vbNewLine & _
            "erstellt am" & vbTab & ":" & tb_date.Text & " / " & Tb_time.Text & vbNewLine & _
            "Programmsystem" & vbTab & ":" & ProgSystem & vbNewLine & _
            "Zertifikat" & vbTab & vbTab & ":" & zertifikat_Ja_nein & vbNewLine & _
            " " & vbTab & vbTab & " " & vbNewLine & _
            "Die GAEB 2000(XML)-Datei wird ohne Garantie (Weil alte Version) eingelesen." & vbNewLine & vbNewLine & _
            "Die Datei:" & jalrinex_Pfad & vbNewLine & "im Fehlerfalle " _
            & vbNewLine & "per E-Mail an" & vbTab & "support@firma.example" _
            & vbTab & " senden." & vbNewLine & vbNewLine _
            & vbTab & "Trotzdem Einlesen ?" _
            & vbTab & "= JA" _
            , Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)


            If ergebnis = DialogResult.Yes Then
                retval = True
            Else
                If tb_version.Text > "3.1" Then

                    MessageBox.Show("Die GAEB 2000(XML)-Datei" & vbNewLine & vbNewLine & jalrinex_Pfad _
                                & vbNewLine & vbNewLine _
                                & "per E-Mail an" & vbTab & "support@firma.example" _
                                & vbTab & " senden." _
                                )
                End If
            End If
            Return retval
        End If
    End Function

    ''' <summary>
    ''' Always returns True; unknown elements clear element_last so their values are ignored.
    ''' </summary>
    Public Function phase_2_PROJEKT(ByRef phase As Integer, ByVal element As String) As Boolean

        Select Case element
            Case "PrjInfo"
                name_phase1 = element

                Return True
            Case "NamePrj", "OpenDate", "OpenTime", "EvalEnd", "SubmLoc", "CnstStar", "AcceptType"


                element_last = element.ToString

                Return True
            Case "LblPrj", "WarrDur", "WarrUnit"

                element_last = element.ToString

                Return True

                'vortext
            Case "Descrip"
                ' Description text switches to phase 9 and saves the current phase so chk_gaeb can
                ' return to it at the first element that is not span.
                element_last = element.ToString
                vortext = True
                phase_alt = phase
                phase = 9
                Return True
            Case "Cat"

                element_last = element.ToString

                Return True
            Case "Cur"
                element_last = element.ToString

                Return True

            Case "CurLbl"
                element_last = element.ToString

                Return True

            Case "span", "P"
                ' span and P leave element_last unchanged so their text stays attached to the
                ' enclosing element.
                Return True
            Case "Award"
                name_phase1 = element
                ' Award switches straight to phase 3 without waiting for the next depth-1 element.
                phase = 3
                Return True
            Case Else
                ' frueher return false

                element_last = ""

                Return True


        End Select

    End Function
    ''' <summary>
    ''' Only NamePrj, LblPrj and Cur fill text boxes; the other recognised elements are accepted and
    ''' their values dropped.
    ''' </summary>
    Public Function wert_2_PROJEKT(ByVal phase As Integer, ByVal element As String, ByVal wert As String) As Boolean

        Select Case element_last

            Case "NamePrj"
                tb_proj_kuerzel.Text = wert.ToString
            Case "LblPrj"
                tb_proj_bez.Text = wert.ToString
            Case "Cur"
                tb_we.Text = wert.ToString
            Case "CurLbl"

            Case "OpenDate", "OpenTime", "EvalEnd", "SubmLoc", "CnstStar", "AcceptType"

        End Select

        Return True
    End Function

    Public Function phase_3_LV(ByRef phase As Integer, ByVal element As String) As Boolean

        Select Case element
            Case "Award"
                name_phase1 = element
                Return True
            Case "DP", "Cat", "OpenDate", "OpenTime"
                element_last = element.ToString

                Return True
            Case "Cur", "CurLbl", "OWN"
                element_last = element.ToString

                Return True
            Case "Address"
                ' Address elements count as owner address only when OWN was the last recorded
                ' element; mit_own_adresse is not reset here, so later address parts stay enabled.
                If element_last = "OWN" Then
                    mit_own_adresse = True
                End If
                element_last = element.ToString

                Return True
            Case "NAME1", "NAME2", "NAME3", "NAME4", "STREET", "COUNTRY", "PCode", "CITY"
                ' Without an owner address element_last keeps its previous value, so the address
                ' text is stored under the element recorded before.
                If mit_own_adresse Then
                    element_last = element.ToString
                End If
                Return True
            Case "Remark"
                ' Remark switches to text handling without changing the phase.
                vortext = True
                Return True
            Case "AddText", "OutlineAddText", "DetailAddText"
                element_last = element.ToString
                phase_alt = phase
                phase = 9
                Return True
            Case "image"
                element_last = element.ToString
                Return True
            Case "AwardNo"
                element_last = element.ToString
                Return True
            Case "BoQ"
                ' The bill of quantities starts phase 4; the form is shown and do_events(100) is
                ' called before the structure is read.
                phase_alt = phase
                phase = 4
                Me.Show()
                do_events(100)
                element_last = ""
                Return True
            Case Else
                element_last = ""
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Returns the raw Yes, No or Cancel answer and leaves the decision to the caller.
    ''' </summary>
    Public Function weiter() As DialogResult
        Dim erg As DialogResult
        erg = MessageBox.Show("Weiteres Einlesen der GAEB-2000 XML-Datei ?" _
                             , Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, _
                              MessageBoxDefaultButton.Button1)
        Return erg
    End Function
#End Region

End Class
