''' <summary>
''' Reads and builds strings of entries separated by Chr(27), where each entry is either a plain
''' value or "ID=Value". Entries are found by 1-based position (telleRioGetItem) or by ID
''' (telleRioGetItemID and the GetItemID overloads). The GetItemID overloads walk the list by
''' calling GetErstesItem over and over, and each call removes the first entry from the string it is
''' given. Only the two telleRio functions treat Chr(21) followed by Chr(27) as an escaped separator
''' inside an entry, while the other members split at every Chr(27). AppendItem, AppendItemID and
''' PutItemID write lists in the same format.
''' </summary>
Public Module UFModule
  ''' =============================================================================================================
  ''' <summary>
  ''' Sucht nach Identifier-Item und gibt dies als Return zurück
  ''' Die Teilstrings sind mit Char(27) (ESCape) zu trennen
  ''' </summary>
  ''' =============================================================================================================
  Public Function telleRioGetItem(ByRef _strTarget As String, _strListe As String, _iIndex As Integer) As Boolean

    Try
      Dim _fields() As String

      ' The target is cleared first, so on every False result (bad index, too few entries or an
      ' exception) the caller gets "".
      _strTarget = ""

      If _strListe Is Nothing Then _strListe = ""

      If _iIndex < 1 Then
        Return False
      End If

      _strListe = Replace(_strListe, Chr(21) + Chr(27), "¿¿¿")
      _fields = Split(_strListe, Chr(27))
      ' The index is 1-based, and an empty list still splits into one empty entry, so index 1
      ' returns True with "".
      If _fields.Length >= _iIndex Then
        _strTarget = Replace(_fields(_iIndex - 1), "¿¿¿", Chr(27))
        Return True
      End If

    Catch ex As Exception
      Dim objST As New StackTrace()
      Dim objFehler As New Fehlermeldung(objST, ex, False, "")
    End Try

    Return False

  End Function
  ''' =============================================================================================================
  ''' <summary>
  ''' Sucht nach Identifier-Item und gibt dies als Return zurück
  ''' </summary>
  ''' <remarks>
  ''' Aufrufliste:<br/>
  ''' telleRioLibrary.LbrmPROApp.telleRioGetItemID
  ''' </remarks>
  ''' =============================================================================================================
  Public Function telleRioGetItemID(ByRef _strValuePart As String, _strList As String, _strIDPart As String) As Boolean

    Try
      Dim _fields() As String

      _strValuePart = ""

      If _strList Is Nothing Then _strList = ""

      If iBSStr(_strIDPart).Trim = "" Then
        Return False
      End If

      ' Same Chr(21)+Chr(27) escape as telleRioGetItem, so escaped separators stay inside one
      ' entry.
      _strList = Replace(_strList, Chr(21) + Chr(27), "¿¿¿")
      _fields = Split(_strList, Chr(27))

      For Each _feld As String In _fields
        ' Only the search ID is uppercased, so stored IDs must already be uppercase to match, and
        ' the first matching entry wins.
        If _feld.StartsWith(_strIDPart.ToUpper + "=") Then
          _feld = Replace(_feld, "¿¿¿", Chr(27))
          ' Replace with a count of 1 strips only the leading "ID=", so "KEY=a=b" yields "a=b".
          _strValuePart = Replace(_feld, _strIDPart.ToUpper + "=", "", 1, 1)
          Return True
        End If
      Next

    Catch ex As Exception
      Dim objST As New StackTrace()
      Dim objFehler As New Fehlermeldung(objST, ex, False, "")
    End Try

    Return False

  End Function

  Sub GetErstesItem(ByRef ue_Daten As String, ByRef ue_IdPart As String, ByRef ue_ValuePart As String)
    Dim Pos As Integer
    Dim Temp As String = ""
    ' Removes the first entry from ue_Daten, and the last entry leaves ue_Daten empty, which ends
    ' the loops in GetItemID. The ID is everything before the first "=", so "A=x=y" gives ID "A"
    ' and value "x=y".
    Pos = InStr(ue_Daten, Chr(27))
    If Pos > 0 Then
      Temp = Mid$(ue_Daten, 1, Pos - 1)
      ue_Daten = Mid$(ue_Daten, Pos + 1)
    Else
      Temp = ue_Daten
      ue_Daten = ""
    End If
    ' A blank entry leaves ue_IdPart and ue_ValuePart as they were, and GetFirstItem differs only
    ' by clearing them first.
    If Temp.Trim <> "" Then
      Pos = InStr(Temp, "=")
      If Pos > 0 Then
        ue_IdPart = Mid$(Temp, 1, Pos - 1)
        ue_ValuePart = Mid$(Temp, Pos + 1)
      Else
        ue_IdPart = Temp
        ue_ValuePart = ""
      End If
    End If
  End Sub

  Sub GetFirstItem(ByRef ue_Daten As String, ByRef ue_IdPart As String, ByRef ue_ValuePart As String)
    Dim Pos As Integer
    Dim Temp As String = ""
    ue_IdPart = ""
    ue_ValuePart = ""

    Pos = InStr(ue_Daten, Chr(27))
    If Pos > 0 Then
      Temp = Mid$(ue_Daten, 1, Pos - 1)
      ue_Daten = Mid$(ue_Daten, Pos + 1)
    Else
      Temp = ue_Daten
      ue_Daten = ""
    End If
    If Temp.Trim <> "" Then
      Pos = InStr(Temp, "=")
      If Pos > 0 Then
        ue_IdPart = Mid$(Temp, 1, Pos - 1)
        ue_ValuePart = Mid$(Temp, Pos + 1)
      Else
        ue_IdPart = Temp
        ue_ValuePart = ""
      End If
    End If
  End Sub

  'Lookup function for "ID=Value<Chr(27)>ID=Value<Chr(27)>..."
  Sub GetItemID(ByVal ue_Daten As String, ByVal ue_IdPart As String, ByRef ue_ValuePart As String, ByRef ue_gefunden As Boolean)
    Dim Temp As String = ""
    Dim CurId As String = ""
    Dim CurVal As String = ""
    ue_gefunden = False
    Temp = ue_Daten
    ' ue_Daten is passed ByVal and copied to Temp, so the caller's string is not consumed, and
    ' ue_ValuePart is left unchanged when the ID is not found.
    Do While Not Temp = ""
      GetErstesItem(Temp, CurId, CurVal)
      If CurId = ue_IdPart Then
        ue_gefunden = True
        ue_ValuePart = CurVal
        Exit Sub
      End If
    Loop
  End Sub

  'Variante mit und ohne 'ByRef' benötigt wegen Aufrufen anderer Bibliotheken!!!
  Public Function GetItemID(ByVal ue_Daten As String, ByVal ue_IdPart As String) As String
    'Lookup function for "ID=Value<Chr(27)>ID=Value<Chr(27)>..."
    Dim CurId As String = ""
    Dim CurVal As String = ""
    Do While Not ue_Daten = ""
      GetErstesItem(ue_Daten, CurId, CurVal)
      If CurId = ue_IdPart Then
        Return CurVal
      End If
    Loop
    ' An absent ID and an empty value both give "", and the Boolean overloads tell them apart.
    Return ""
  End Function

  'zweite Variante
  Public Function GetItemID(ByVal ue_Daten As String, ByVal ue_IDPart As String, ByRef ue_ValuePart As String) As Boolean
    Dim _Resttext As String = ""
    Dim _CurrID As String = ""
    Dim _CurrVal As String = ""
    Dim _Found As Boolean = False
    _Resttext = ue_Daten
    Do While Not _Resttext = ""
      GetErstesItem(_Resttext, _CurrID, _CurrVal)
      If _CurrID = ue_IDPart Then
        _Found = True
        ue_ValuePart = _CurrVal
        Exit Do
      End If
    Loop
    Return _Found
  End Function

  Public Sub AppendItem(ByRef ue_Daten As String, ByVal ue_ValuePart As String)
    ' A separator is added only between entries, and the value is not escaped, so a Chr(27) inside
    ' it becomes an extra entry when read back.
    If ue_Daten.Length > 0 Then ue_Daten &= Chr(27)
    ue_Daten &= ue_ValuePart
  End Sub

  Public Sub AppendItemID(ByRef ue_Daten As String, ByVal ue_IdPart As String, ByVal ue_ValuePart As String)
    If ue_Daten.Length > 0 Then ue_Daten &= Chr(27)
    ue_Daten = ue_Daten & ue_IdPart & "=" & ue_ValuePart
  End Sub

  Sub PutItemID(ByRef ue_Daten As String, ByVal ue_IdPart As String, Optional ByVal ue_ValuePart As String = "")
    'Ersetzt den Wert eines vorhandenen Keys <ID> oder
    'fügt einen solchen Key am Ende des Strings an
    Dim Fields() As String
    Dim CurId As String
    Dim i As Integer
    Dim pos As Integer
    Dim Found As Boolean = False
    ' Every matching entry is rewritten, not just the first, and an entry without "=" counts as
    ' its own ID, so a bare "B" becomes "B=value"; for example "A=1<27>B=2" with B and 5 gives
    ' "A=1<27>B=5".
    Fields = Split(ue_Daten, Chr(27))
    For i = 0 To Fields.Length - 1
      pos = InStr(Fields(i), "=")
      If pos > 0 Then
        CurId = Mid$(Fields(i), 1, pos - 1)
      Else
        CurId = Fields(i)
      End If
      If CurId = ue_IdPart Then
        Found = True
        Fields.SetValue(ue_IdPart & "=" & ue_ValuePart, i)
      End If
    Next
    If Not Found Then
      ' For an empty list AppendItemID adds no separator, giving just "ID=Value".
      AppendItemID(ue_Daten, ue_IdPart, ue_ValuePart)
    Else
      ue_Daten = Join(Fields, Chr(27))
    End If
  End Sub

End Module
