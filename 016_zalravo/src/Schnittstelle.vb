''' <summary>
''' Parses and builds lists of "id=value" entries joined by the ESC character, Chr(27), with one
''' helper that reads the same format using "¿" as the separator instead. GetErstesItem removes the
''' first entry from the string it is given by reference and splits it at the first "=". Both
''' GetItemID overloads call it repeatedly on their own copy until an id matches or the text is used
''' up. AppendItemID and PutItemID write entries in this format. HardCopy stands apart: it captures
''' the screen into a bitmap and saves it where a save dialog points.
''' </summary>
Public Class telleRioFunktionen

    ' Erzeugt aus einer DXX-Datenliste den Idpart und Valuepart des ersten Eintrags.
    ' Der restliche Text der DXX-Daten wird als
    ' ue_daten zurückgeliefert...
    Public Sub GetErstesItem(ByRef ue_daten As String, ByRef ue_idpart As String, _
                        ByRef ue_valuepart As String)
        Dim dummy As String = ""
        Dim position As Integer = 0

        ' InStr is 1-based and returns 0 when no ESC remains, so "A=1<ESC>B=2" yields entry "A=1"
        ' and leaves "B=2" in ue_daten.
        position = InStr(ue_daten, Chr(27))
        If position > 0 Then
            dummy = Mid(ue_daten, 1, position - 1)
            ue_daten = Mid(ue_daten, position + 1)
        Else
            dummy = ue_daten
            ue_daten = ""
        End If
        ' For a blank entry both outputs keep whatever values they held before.
        If dummy.Trim <> "" Then
            ' Only the first "=" splits, so "A=x=y" gives id "A" and value "x=y", and an entry
            ' without "=" becomes an id with an empty value.
            position = InStr(dummy, "=")
            If position > 0 Then
                ue_idpart = Mid(dummy, 1, position - 1)
                ue_valuepart = Mid(dummy, position + 1)
            Else
                ue_idpart = dummy
                ue_valuepart = ""
            End If
        End If
    End Sub

    Public Sub GetItemID(ByVal ue_daten As String, ByVal ue_idpart As String, _
                         ByRef ue_valuepart As String, ByRef ue_gefunden As Boolean)
        Dim daten_kopie As String = ""
        Dim dummy As String = ""
        Dim spValue As String = ""
        Dim zsValue As String = ""

        ue_gefunden = False
        daten_kopie = ue_daten
        ' Each pass removes one entry, so the loop ends; with duplicate ids the first wins, and on
        ' no match ue_valuepart is left untouched.
        While daten_kopie <> ""
            GetErstesItem(daten_kopie, spValue, zsValue)
            If spValue = ue_idpart Then
                ue_gefunden = True
                ue_valuepart = zsValue
                Exit Sub
            End If
        End While
    End Sub


    ' ermittelt aus einer xxD Datensatz-Zeile die ID (idpart) lokalisiert den dazugehörigen Value und
    ' liefert diesen zurück
    '***********************************************************************************************
    Public Function GetItemID(ByVal Liste As String, ByVal idpart As String) As String
        Dim datumEintrag As String = ""
        Dim zwsID As String = ""
        Dim zwsValue As String = ""

        ' Liste is ByVal, so consuming it leaves the caller's string intact; "" is returned both
        ' for a missing id and an empty value.
        While Liste <> ""
            GetErstesItem(Liste, zwsID, zwsValue)
            If zwsID = idpart Then
                Return zwsValue
            End If
        End While
        Return ""
    End Function


    Public Sub AppendItemID(ByRef Liste As String, ByVal idpart As String, ByVal valuepart As String)

        ' The separator goes only between entries; no existing id is checked, so repeated appends
        ' create duplicates.
        If Liste.Length > 0 Then
            Liste += Chr(27)
        End If

        Liste += idpart + "=" + valuepart
    End Sub

    Public Sub PutItemID(ByRef pListe As String, ByVal pIDPart As String, ByVal pValuepart As String)
        Dim i As Integer
        Dim DL() As String

        DL = Split(pListe, Chr(27))

        ' If no earlier entry has this id, i ends at the last index. An empty list gives one
        ' element, so the result is "id=value".
        For i = 0 To DL.GetUpperBound(0) - 1
            ' Matching on id plus "=" keeps id "A" from hitting entry "AB=1".
            If DL(i).StartsWith(pIDPart + "=") Then Exit For
        Next i

        DL.SetValue(pIDPart + "=" + pValuepart, i)
        pListe = Join(DL, Chr(27))
    End Sub

    Public Sub HardCopy(ByVal ue_Me As Form)
        Dim mgr As Graphics
        Dim graphics1 As Graphics
        Dim bm1 As Bitmap

        mgr = ue_Me.CreateGraphics
        ' The captured area starts at the screen origin and is 50 pixels wider and taller than the
        ' primary working area.
        Dim rect1 As New Size(Screen.PrimaryScreen.WorkingArea.Width + 50, Screen.PrimaryScreen.WorkingArea.Height + 50)
        bm1 = New Bitmap(Screen.PrimaryScreen.WorkingArea.Width + 50, Screen.PrimaryScreen.WorkingArea.Height + 50, mgr)
        graphics1 = Graphics.FromImage(bm1)
        graphics1.CopyFromScreen(0, 0, 0, 0, rect1)

        Dim saveFileDialog1 As New SaveFileDialog
        saveFileDialog1.DefaultExt = "PNG"
        saveFileDialog1.Filter = "HardCopy-Datei (*.png)|*.png|Alle Dateien (*.*)|*.*"
        If saveFileDialog1.ShowDialog = DialogResult.OK Then
            bm1.Save(saveFileDialog1.FileName)
        End If
        saveFileDialog1.Dispose()
        graphics1.Dispose()
        bm1.Dispose()
        mgr.Dispose()
    End Sub

    Public Function LX_Wert(ByVal ue_Daten As String, ByVal ue_IDPart As String, ByVal ue_Default As String) As String
        Dim ld_tmpDaten As String = ue_Daten
        Dim ld_tmpWert As String = ""
        Dim ud_Wert As String = ue_Default

        ' Prefixing "¿" to both sides lets the first entry match and stops id "b" matching inside
        ' "ab=".
        If InStr("¿" & ld_tmpDaten, "¿" & ue_IDPart & "=") > 0 Then
            ' For "a=1¿b=2" and id "b", the match in "¿a=1¿b=2" is at 5, and Mid of the unprefixed
            ' text at 5 gives "b=2".
            ld_tmpWert = Mid(ld_tmpDaten, InStr("¿" & ld_tmpDaten, "¿" & ue_IDPart & "="))
            ld_tmpWert = Mid(ld_tmpWert, InStr(ld_tmpWert, "=") + 1)
            ' The value runs to the next "¿" or the end; a missing id returns ue_Default.
            If InStr(ld_tmpWert, "¿") > 0 Then
                ud_Wert = Mid(ld_tmpWert, 1, InStr(ld_tmpWert, "¿") - 1)
            Else
                ud_Wert = ld_tmpWert
            End If
        End If
        Return (ud_Wert)
    End Function


End Class
Friend Enum Datenaustauschphase As Integer
    leistungsbeschreibung = 81
    kostenanschlag = 82
    angebotsaufforderung = 83
    nebenangebot = 85
    auftragserteilung = 86
    auftragsbestätigung = 87
End Enum
Friend Enum EINLESEphase As Integer
    ''' <summary>
    ''' Members take the default values 0 through 10 in declared order.
    ''' </summary>
    PH_GAEB
    PH_INFO
    PH_PROJEKT
    PH_LV
    PH_STRUKTUR
    PH_STUFE
    PH_POS
    PH_POS_TEXT
    PH_STUFE_TEXT
    PH_VOR_TEXT
    PH_NACH_TEXT
End Enum
