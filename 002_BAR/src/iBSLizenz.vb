' Validates a stored license for a procedure code and answers whether a numbered function is
' enabled. LIZENZ_FKT_OK reads the license row and splits its DATEN text into name, count, end
' date, flag string and license number. It then recomputes the number from the other fields with
' LizenzBerechnen and accepts only an exact match. The flag character at the function's position
' decides the rest: J enables the function, B enables it until the end date, and anything else
' refuses.
Imports GL.UFModule

Public Class iBSLizenz

    Private AppVar As New AppVariable

    ''' <summary>
    ''' Returns the parameter row for the procedure code; LIZENZ_FKT_OK treats Nothing or an empty
    ''' DATEN column as no license.
    ''' </summary>
    Private Function LeseLizenz(ByVal ue_VERFAHREN As String) As DataRow

        Dim cDB_Zugriff As New DB_Zugriff
        Return cDB_Zugriff.GET_GLPARAM(0, "LIZENZ", ue_VERFAHREN)

    End Function

    ''' <summary>
    ''' Derives the check number from a base per procedure code (0 for unknown codes) times the
    ''' count. It then adds the digit sum of the end date and position-weighted values for the J, N
    ''' and B flags, and mixes in every name character. An empty count gives 0, while a non-numeric
    ''' one makes CInt throw.
    ''' </summary>
    Private Function LizenzBerechnen(ByVal ue_VERFAHREN As String, ByVal ue_NAME As String,
                                     ByVal ue_ANZAHL As String, ByVal ue_BIS As String,
                                     ByVal ue_JNB As String) As Integer

        Dim iLZ As Long
        Dim iLZNR_TMP As Long
        Dim sALF As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim s As Integer
        Dim ii As Integer
        Dim sLANGCODE As Integer
        Dim cX As String
        Dim cI As String

        Select Case ue_VERFAHREN
            Case "BB"
                iLZ = 4321
            Case "FI"
                iLZ = 5432
            Case "GE"
                iLZ = 6543
            Case "CT"
                iLZ = 7654
            Case "AV"
                iLZ = 8765
            Case "EK"
                iLZ = 9876
            Case "GM"
                iLZ = 1515
            Case Else
                iLZ = 0
        End Select

        If ue_ANZAHL.Trim <> "" Then
            iLZ = iLZ * CInt(ue_ANZAHL)
        Else
            iLZ = 0
        End If

        ' This default only affects the ByVal copy; the caller's BIS stays empty.
        If ue_BIS = "" Then ue_BIS = "01011999"

        For ii = 1 To ue_BIS.Length
            Dim iBIS As Integer
            If (Integer.TryParse(Mid(ue_BIS, ii, 1), iBIS)) Then
                iLZ = iLZ + CInt(Mid(ue_BIS, ii, 1))
            End If
        Next

        ' Flags are weighted by position, so every one of the 50 padded positions counts, not only
        ' the stored ones.
        For ii = 1 To ue_JNB.Length
            cI = Mid(ue_JNB, ii, 1)
            Select Case cI
                Case "J"
                    iLZ = iLZ + (13 * ii)
                Case "N"
                    iLZ = iLZ + (17 * ii)
                Case "B"
                    iLZ = iLZ + (19 * ii)
                Case Else
            End Select
        Next

        ' Each letter adds (value + 17) times its 1-based place in sALF, matched case-sensitively.
        ' A digit instead replaces the value by (value + 17) times the digit, and any other
        ' character by (value + 17) times 11. At exactly 999983 the 17 is not added.
        For sLANGCODE = 1 To ue_NAME.Length
            If (iLZ <> 999983) Then
                iLZNR_TMP = iLZ + 17
            Else
                iLZNR_TMP = iLZ
            End If
            s = InStr(sALF, Mid(ue_NAME, sLANGCODE, 1), CompareMethod.Binary)
            If (s > 0) Then

                iLZ = iLZ + (iLZNR_TMP * s)

            Else
                Dim i As Integer
                If (Integer.TryParse(Mid(ue_NAME, sLANGCODE, 1), i)) Then
                    iLZ = iLZNR_TMP * i

                Else
                    iLZ = iLZNR_TMP * 11
                End If

            End If
            ' A value above six digits is cut to its last six digits when s is even, including 0
            ' for non-letters, or to the five digits before the last one when s is odd. Example
            ' 1234567: 234567 or 23456.
            If (iLZ > 999999) Then
                cX = Format(iLZ, "000000000000000000")
                If (s Mod 2 = 0) Then
                    iLZ = CInt(Mid(cX, 13, 6))
                Else
                    iLZ = CInt(Mid(cX, 13, 5))
                End If

            End If

        Next sLANGCODE
        ' After the loop a value can exceed six digits only when the name is empty; the five-digit
        ' cut then applies.
        If (iLZ > 999999) Then
            cX = Format(iLZ, "000000000000000000")
            iLZ = CInt(Mid(cX, 13, 5))

        End If
        Return CInt(iLZ)

    End Function

    ''' <summary>
    ''' Fills each output from the key of the same name via GetItemID and uses an empty string when
    ''' that returns False. The N padding to 50 characters feeds into LizenzBerechnen, so a stored
    ''' number only matches a value computed from the padded flag string.
    ''' </summary>
    Private Sub SplitDATEN(ByVal ue_DATEN As String,
                           ByRef ue_NAME As String,
                           ByRef ue_ANZAHL As String,
                           ByRef ue_BIS As String,
                           ByRef ue_JNB As String,
                           ByRef ue_LIZNR As String)

        If (Not GetItemID(ue_DATEN, "NAME", ue_NAME)) Then
            ue_NAME = ""
        End If

        If (Not GetItemID(ue_DATEN, "ANZAHL", ue_ANZAHL)) Then
            ue_ANZAHL = ""
        End If

        If (Not GetItemID(ue_DATEN, "BIS", ue_BIS)) Then
            ue_BIS = ""
        End If

        If (Not GetItemID(ue_DATEN, "JNB", ue_JNB)) Then
            ue_JNB = ""
        End If


        For ii As Integer = ue_JNB.Length + 1 To 50
            ue_JNB = ue_JNB & "N"
        Next

        If (Not GetItemID(ue_DATEN, "LIZNR", ue_LIZNR)) Then
            ue_LIZNR = ""
        End If

    End Sub

    ''' <summary>
    ''' Returns False unless the row exists and its number parses and equals the recomputed one.
    ''' ue_FKT 0 only asks for that validity. Any other value is a 1-based position in the flag
    ''' string; positions beyond 50 yield an empty character and thus False.
    ''' </summary>
    Public Function LIZENZ_FKT_OK(ByVal ue_VERFAHREN As String,
                                  ByVal ue_FKT As Integer) As Boolean

        Dim ue_NAME As String = ""
        Dim ue_ANZAHL As String = ""
        Dim ue_BIS As String = ""
        Dim ue_JNB As String = ""
        Dim ue_LIZNR As String = ""
        Dim drLizenz As DataRow

        Dim iLiznr As Integer

        drLizenz = LeseLizenz(ue_VERFAHREN)

        If drLizenz Is Nothing OrElse drLizenz("DATEN").ToString = "" Then
            Return False
        End If

        SplitDATEN(drLizenz("DATEN").ToString, ue_NAME, ue_ANZAHL, ue_BIS, ue_JNB, ue_LIZNR)

        If Not Integer.TryParse(ue_LIZNR, iLiznr) Then
            Return False
        End If

        If CInt(ue_LIZNR) <> LizenzBerechnen(ue_VERFAHREN,
                                             ue_NAME,
                                             ue_ANZAHL,
                                             ue_BIS,
                                             ue_JNB) Then
            Return False
        End If

        If ue_FKT = 0 Then
            Return True
        End If

        If Mid(ue_JNB, ue_FKT, 1) = "J" Then
            Return True

        End If

        If Mid(ue_JNB, ue_FKT, 1) = "B" Then

            If ue_BIS <> "" Then

                ' BIS is read as yyyyMMdd and rebuilt as dd.MM.yyyy for CDate, which parses with
                ' the current culture. The function stays enabled through the end date itself, and
                ' an empty BIS never enables it.
                If Not CDate(Mid(ue_BIS, 7, 2) & "." & Mid(ue_BIS, 5, 2) & "." & Mid(ue_BIS, 1, 4)) < Now.Date Then
                    Return True
                End If

            End If

        End If


        Return False

    End Function

End Class
