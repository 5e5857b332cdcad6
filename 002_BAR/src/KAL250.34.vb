' Part of the KAL250 form: two lookups against project tables through the ODBC connection
' cnnPGMKAIBS, plus handlers for entering an output file path and opening a dialog form.
' L_DRUCK_OZ turns a dot-separated level number into the fixed-width OZ key of KABPOS and returns
' that row's DRUCK_OZ. L_EP_OZ totals a position's costs from its KABTL sub-items, their KABEKT
' entries and the matching KABKOA cost types. Both reuse form-level adapters and tables, so each
' call replaces what an earlier call left there. The path handlers share BA_ANZ and CB_PFAD, and
' call L_HOLE_BA whenever the user cancels.
Imports System.IO
Imports System.IO.Directory
Imports System.Data.Odbc
Imports System.Deployment

Imports CTI = System.Convert
Imports ERR = GL.Fehlermeldung
Imports GL
Imports Aloaha_ZUGFeRD

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region

#Region "DRUCK_OZ"
    ''' <summary>
    ''' Builds the padded OZ key from _stufe and the level count _snr, looks it up in KABPOS, and
    ''' overwrites _doz only when a row with a non-blank DRUCK_OZ is found; otherwise the caller's
    ''' value is kept. Every error is swallowed without a report.
    ''' </summary>
    Private Sub L_DRUCK_OZ(ByVal _stufe As String, ByVal _snr As String, ByRef _doz As String)
        Try


            Dim _st As String = ""

            ' Each dot-separated part fills one three-character field of the key, right-aligned.
            Dim OZT() As String = _stufe.Split(CTI.ToChar("."))

            ' _snr picks the last field the parts end in: "1" ends in the fifth field, "2" in the
            ' fourth, "3" fills only the third. Only up to four, two or one parts are handled for
            ' these cases; other combinations build no key.
            If _snr = "1" Then
                If OZT.Length = 1 Then
                    ' "000", "00" and "0" all become "0", because trimming leading zeros from them
                    ' would leave nothing; other parts lose their leading zeros, so "07" becomes
                    ' "7".
                    If OZT(0) = "000" Or OZT(0) = "00" Or OZT(0) = "0" Then OZT(0) = "0" Else OZT(0) = OZT(0).TrimStart(CTI.ToChar("0"))
                    ' Padding stops at three characters, so a part that is longer after trimming
                    ' is kept unpadded and widens its field.
                    If OZT(0).Length = 1 Then
                        OZT(0) = "  " + OZT(0)
                    ElseIf OZT(0).Length = 2 Then
                        OZT(0) = " " + OZT(0)
                    End If
                    ' The key always ends with an eight-space field and a three-space field after
                    ' the level fields.
                    _st = "   :   :   :   :" + OZT(0) + ":        :   "
                ElseIf OZT.Length = 2 Then
                    If OZT(0) = "000" Or OZT(0) = "00" Or OZT(0) = "0" Then OZT(0) = "0" Else OZT(0) = OZT(0).TrimStart(CTI.ToChar("0"))
                    If OZT(0).Length = 1 Then
                        OZT(0) = "  " + OZT(0)
                    ElseIf OZT(0).Length = 2 Then
                        OZT(0) = " " + OZT(0)
                    End If

                    If OZT(1) = "000" Or OZT(1) = "00" Or OZT(1) = "0" Then OZT(1) = "0" Else OZT(1) = OZT(1).TrimStart(CTI.ToChar("0"))
                    If OZT(1).Length = 1 Then
                        OZT(1) = "  " + OZT(1)
                    ElseIf OZT(1).Length = 2 Then
                        OZT(1) = " " + OZT(1)
                    End If
                    ' Example: _stufe "01.2" with _snr "1" gives "  1" and "  2", so _st is "   :
                    ' :   :  1:  2:        :   ".
                    _st = "   :   :   :" + OZT(0) + ":" + OZT(1) + ":        :   "
                ElseIf OZT.Length = 3 Then
                    If OZT(0) = "000" Or OZT(0) = "00" Or OZT(0) = "0" Then OZT(0) = "0" Else OZT(0) = OZT(0).TrimStart(CTI.ToChar("0"))
                    If OZT(0).Length = 1 Then
                        OZT(0) = "  " + OZT(0)
                    ElseIf OZT(0).Length = 2 Then
                        OZT(0) = " " + OZT(0)
                    End If

                    If OZT(1) = "000" Or OZT(1) = "00" Or OZT(1) = "0" Then OZT(1) = "0" Else OZT(1) = OZT(1).TrimStart(CTI.ToChar("0"))
                    If OZT(1).Length = 1 Then
                        OZT(1) = "  " + OZT(1)
                    ElseIf OZT(1).Length = 2 Then
                        OZT(1) = " " + OZT(1)
                    End If

                    If OZT(2) = "000" Or OZT(2) = "00" Or OZT(2) = "0" Then OZT(2) = "0" Else OZT(2) = OZT(2).TrimStart(CTI.ToChar("0"))
                    If OZT(2).Length = 1 Then
                        OZT(2) = "  " + OZT(2)
                    ElseIf OZT(2).Length = 2 Then
                        OZT(2) = " " + OZT(2)
                    End If
                    _st = "   :   :" + OZT(0) + ":" + OZT(1) + ":" + OZT(2) + ":        :   "
                ElseIf OZT.Length = 4 Then
                    If OZT(0) = "000" Or OZT(0) = "00" Or OZT(0) = "0" Then OZT(0) = "0" Else OZT(0) = OZT(0).TrimStart(CTI.ToChar("0"))
                    If OZT(0).Length = 1 Then
                        OZT(0) = "  " + OZT(0)
                    ElseIf OZT(0).Length = 2 Then
                        OZT(0) = " " + OZT(0)
                    End If

                    If OZT(1) = "000" Or OZT(1) = "00" Or OZT(1) = "0" Then OZT(1) = "0" Else OZT(1) = OZT(1).TrimStart(CTI.ToChar("0"))
                    If OZT(1).Length = 1 Then
                        OZT(1) = "  " + OZT(1)
                    ElseIf OZT(1).Length = 2 Then
                        OZT(1) = " " + OZT(1)
                    End If

                    If OZT(2) = "000" Or OZT(2) = "00" Or OZT(2) = "0" Then OZT(2) = "0" Else OZT(2) = OZT(2).TrimStart(CTI.ToChar("0"))
                    If OZT(2).Length = 1 Then
                        OZT(2) = "  " + OZT(2)
                    ElseIf OZT(2).Length = 2 Then
                        OZT(2) = " " + OZT(2)
                    End If

                    If OZT(3) = "000" Or OZT(3) = "00" Or OZT(3) = "0" Then OZT(3) = "0" Else OZT(3) = OZT(3).TrimStart(CTI.ToChar("0"))
                    If OZT(3).Length = 1 Then
                        OZT(3) = "  " + OZT(3)
                    ElseIf OZT(3).Length = 2 Then
                        OZT(3) = " " + OZT(3)
                    End If
                    _st = "   :" + OZT(0) + ":" + OZT(1) + ":" + OZT(2) + ":" + OZT(3) + ":        :   "
                End If
            ElseIf _snr = "2" Then
                If OZT.Length = 1 Then
                    If OZT(0) = "000" Or OZT(0) = "00" Or OZT(0) = "0" Then OZT(0) = "0" Else OZT(0) = OZT(0).TrimStart(CTI.ToChar("0"))
                    If OZT(0).Length = 1 Then
                        OZT(0) = "  " + OZT(0)
                    ElseIf OZT(0).Length = 2 Then
                        OZT(0) = " " + OZT(0)
                    End If
                    ' With _snr "2" the last level field stays blank, so "5" gives "   :   :   :
                    ' 5:   :        :   ".
                    _st = "   :   :   :" + OZT(0) + ":   :        :   "
                ElseIf OZT.Length = 2 Then
                    If OZT(0) = "000" Or OZT(0) = "00" Or OZT(0) = "0" Then OZT(0) = "0" Else OZT(0) = OZT(0).TrimStart(CTI.ToChar("0"))
                    If OZT(0).Length = 1 Then
                        OZT(0) = "  " + OZT(0)
                    ElseIf OZT(0).Length = 2 Then
                        OZT(0) = " " + OZT(0)
                    End If

                    If OZT(1) = "000" Or OZT(1) = "00" Or OZT(1) = "0" Then OZT(1) = "0" Else OZT(1) = OZT(1).TrimStart(CTI.ToChar("0"))

                    If OZT(1).Length = 1 Then
                        OZT(1) = "  " + OZT(1)
                    ElseIf OZT(1).Length = 2 Then
                        OZT(1) = " " + OZT(1)
                    End If
                    _st = "   :   :" + OZT(0) + ":" + OZT(1) + ":   :        :   "
                End If
            ElseIf _snr = "3" Then
                If OZT.Length = 1 Then
                    If OZT(0) = "000" Or OZT(0) = "00" Or OZT(0) = "0" Then OZT(0) = "0" Else OZT(0) = OZT(0).TrimStart(CTI.ToChar("0"))
                    If OZT(0).Length = 1 Then
                        OZT(0) = "  " + OZT(0)
                    ElseIf OZT(0).Length = 2 Then
                        OZT(0) = " " + OZT(0)
                    End If
                    ' With _snr "3" a single part lands in the third field and the fourth and
                    ' fifth stay blank.
                    _st = "   :   :" + OZT(0) + ":   :   :        :   "
                End If
            End If

            ' The lookup reuses the form-level daKABPO1 and replaces dtKABPO1, so other code
            ' reading dtKABPO1 afterwards sees this result.
            Dim MyComm As New OdbcCommand
            Try
                With MyComm
                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS
                    ' ODBC binds the question marks by position, so the parameters must be added
                    ' in FIRMA, PROJEKT, OZ order.
                    .CommandText = "SELECT OZ,DRUCK_OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = _st
                    .CommandType = CommandType.Text

                    daKABPO1.SelectCommand = MyComm

                    dtKABPO1 = New DataTable
                    daKABPO1.Fill(dtKABPO1)

                    ' Only the first row is read; when OZ matches several rows the others are
                    ' ignored.
                    If dtKABPO1.Rows.Count > 0 Then
                        If GL.iBSStr(dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim <> "" Then
                            _doz = GL.iBSStr(dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim
                        End If
                    End If

                End With

            Catch ex As Exception

            Finally
                If Not MyComm Is Nothing Then MyComm.Dispose()
            End Try
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds the position's cost total for _oz onto _epo without resetting it, so the caller must
    ''' pass in the start value. _epm is not changed here. Results land in the form-level tables
    ''' dtKABKOA, dtKABTL and dtKABEKT.
    ''' </summary>
    Private Sub L_EP_OZ(ByRef _epm As Decimal, ByRef _epo As Decimal, ByVal _oz As String)
        Dim MyComm As New OdbcCommand
        With MyComm
            Try
                'KABKOA
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Loads the cost types of group "A" for the project; each KABEKT entry is matched
                ' to them by its KA against NUMMER.
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The parameter name is not used for binding; only its position as the third value
                ' counts.
                .Parameters.Add("GRUPPR", OdbcType.Char).Value = "A"
                .CommandType = CommandType.Text
                daKABKOA.SelectCommand = MyComm
                dtKABKOA = New DataTable

                daKABKOA.Fill(dtKABKOA)

            Catch ex As Exception
                Dim MyERR1 As New ERR(New Diagnostics.StackTrace, ex, False)
            Finally
                If Not MyComm Is Nothing Then MyComm.Dispose()
            End Try
        End With

        ' Without cost types no entry can match, so _epo stays as passed in.
        If dtKABKOA.Rows.Count = 0 Then Exit Sub

        Dim EPMT As Decimal = 0 'STD EKT
        Dim cpr As Decimal = 0 'ml
        Dim EPOT As Decimal = 0 'KOS EKT
        Dim KFAK As Decimal = 0 'KFAK Posi
        Dim ZFAK As Decimal = 0 'ZFAK Posi
        Dim TFAK As Decimal = 0 'TFAK Posi
        Dim ELEI As Decimal = 0 'LEI TL
        Dim EFAK As Decimal = 0 'FAK EKT
        Dim ELEIE As Decimal = 0 'LEI EKT
        Dim DEP As Decimal = 0 'KOF EKT

        Dim MyCommp1 As New OdbcCommand

        With MyCommp1
            Try
                'Lesen der TL-ZEILE
                .Connection = cnnPGMKAIBS
                ' Sub-item lines of the position, read in NR order; each one's FAK and LEI act as
                ' factors for all of its entries.
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text
                daKABTL.SelectCommand = MyCommp1

                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)

                ' Exit Sub inside the Try still runs the Finally, so MyCommp1 is disposed. Errors
                ' in this outer part are swallowed without a report.
                If dtKABTL.Rows.Count = 0 Then Exit Sub

                'positionsdetaillesen
                For z = 0 To dtKABTL.Rows.Count - 1
                    Dim MyCommp2 As New OdbcCommand
                    With MyCommp2
                        ' A failed query for one sub-item is reported and the loop goes on with
                        ' the next one, so the total can leave out that sub-item.
                        Try
                            .Parameters.Clear()
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                            ' Entries are tied to their sub-item by the sub-item's NR.
                            .Parameters.Add("TL", OdbcType.Int).Value = GL.iBSInt(dtKABTL.Rows(z).Item("NR"))
                            .CommandType = CommandType.Text
                            daKABEKT.SelectCommand = MyCommp2

                            dtKABEKT = New DataTable
                            daKABEKT.Fill(dtKABEKT)
                            If dtKABEKT.Rows.Count > 0 Then
                                For x = 0 To dtKABEKT.Rows.Count - 1
                                    ' Every cost type whose NUMMER equals the entry's KA adds its
                                    ' own amount, so duplicate NUMMER values would count the entry
                                    ' more than once.
                                    For i = 0 To dtKABKOA.Rows.Count - 1

                                        If GL.iBSStr(dtKABEKT.Rows(x).Item("KA")).Trim = GL.iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim Then
                                            cpr = GL.iBSDec(dtKABKOA.Rows(i).Item("ML")) 'CPR
                                            KFAK = GL.iBSDec(dtKABKOA.Rows(i).Item("KFAK"))
                                            ZFAK = GL.iBSDec(dtKABKOA.Rows(i).Item("ZFAK"))
                                            TFAK = GL.iBSDec(dtKABTL.Rows(z).Item("FAK"))
                                            ' When the cost type has MIT_FAK or MIT_LEI off, the
                                            ' sub-item factor or divisor is forced to 1; a zero
                                            ' value is also read as 1, which keeps the division
                                            ' below from failing on zero.
                                            If GL.iBSBool(dtKABKOA.Rows(i).Item("MIT_FAK")) = False Then TFAK = 1
                                            ELEI = GL.iBSDec(dtKABTL.Rows(z).Item("LEI"))
                                            If GL.iBSBool(dtKABKOA.Rows(i).Item("MIT_LEI")) = False Then ELEI = 1
                                            If TFAK = 0 Then TFAK = 1
                                            If ELEI = 0 Then ELEI = 1

                                            '----EINZELN--- 
                                            EFAK = GL.iBSDec(dtKABEKT.Rows(x).Item("FAK"))
                                            ' The entry's own FAK and LEI follow the same rules,
                                            ' governed by the same MIT_FAK and MIT_LEI flags.
                                            If GL.iBSBool(dtKABKOA.Rows(i).Item("MIT_FAK")) = False Then EFAK = 1
                                            ELEIE = GL.iBSDec(dtKABEKT.Rows(x).Item("LEI"))
                                            If GL.iBSBool(dtKABKOA.Rows(i).Item("MIT_LEI")) = False Then ELEIE = 1
                                            If EFAK = 0 Then EFAK = 1
                                            If ELEIE = 0 Then ELEIE = 1

                                            'StundenKOF berechnen
                                            DEP = GL.iBSDec(dtKABEKT.Rows(x).Item("KOF"))
                                            ' Cost types with ART "S" price hours by the ML rate;
                                            ' every other kind takes the entry's KOS amount
                                            ' directly.
                                            If GL.iBSStr(dtKABKOA.Rows(i).Item("ART")).Trim = "S" Then
                                                EPMT = GL.iBSDec(dtKABEKT.Rows(x).Item("STD"))
                                                ' Example: STD 2, ML 50, KFAK 1.1, ZFAK 1, TFAK 1,
                                                ' EFAK 1, KOF 1, LEI 2 on the sub-item and entry LEI
                                                ' 0 (read as 1) gives 2*50*1.1/2 = 55.00.
                                                _epo += Math.Round(EPMT * cpr * KFAK * ZFAK * TFAK * EFAK * DEP / (ELEI * ELEIE), 2, MidpointRounding.AwayFromZero)
                                            Else
                                                EPOT = GL.iBSDec(dtKABEKT.Rows(x).Item("KOS"))
                                                ' Each entry is rounded to two decimals before it is
                                                ' added, with halves away from zero, so KOS 10.005
                                                ' with all factors 1 adds 10.01.
                                                _epo += Math.Round(EPOT * KFAK * ZFAK * TFAK * EFAK * DEP / (ELEI * ELEIE), 2, MidpointRounding.AwayFromZero)
                                            End If
                                        End If
                                    Next
                                Next
                            End If

                        Catch ex As Exception
                            Dim MyERR2 As New ERR(New Diagnostics.StackTrace, ex, False)
                        Finally
                            If Not MyCommp2 Is Nothing Then MyCommp2.Dispose()
                        End Try
                    End With
                Next

            Catch ex As Exception
            Finally
                If Not MyCommp1 Is Nothing Then MyCommp1.Dispose()
            End Try
        End With
    End Sub

#End Region


    ''' <summary>
    ''' An empty text does nothing; otherwise the text is split on the middle dot, and any failure
    ''' there leaves the list unchanged.
    ''' </summary>
    Private Sub tscb_KA_TextChanged(sender As Object, e As EventArgs) Handles tscb_KA.TextChanged
        If tscb_KA.Text = "" Then
            Exit Sub
        Else
            Try
                Dim TX1() As String = tscb_KA.Text.Split(CTI.ToChar("·"))
                Dim KA As String = iBSStr(TX1(0)).Trim
            Catch ex As Exception
                Exit Sub
            End Try
            ' P_TRE is cleared before L_OZ_LIST is called again for the new selection.
            P_TRE = False
            L_OZ_LIST()
        End If
    End Sub

    ''' <summary>
    ''' Checking the box unlocks BA_ANZ only once the user confirms; unchecking it, or cancelling,
    ''' locks the box again and reloads the path through L_HOLE_BA.
    ''' </summary>
    Private Sub CB_PFAD_Click(sender As Object, e As EventArgs) Handles CB_PFAD.Click
        If CB_PFAD.Checked = True Then
            BA_ANZ.ReadOnly = False

            ' ASKText is cleared and every T and B slot is written, with unused ones set empty,
            ' before ASK shows the dialog.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie können jetzt den Dateispeicherort manuell eingeben.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is reset before ASK so that a value of 1 afterwards comes from this
            ' dialog.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                ' Pending window messages are processed after the dialog closes, before focus
                ' moves to the path box.
                Application.DoEvents()
                BA_ANZ.Focus()
            Else
                CB_PFAD.Checked = False
                L_HOLE_BA()
                BA_ANZ.ReadOnly = True
            End If

        Else
            BA_ANZ.ReadOnly = True
            L_HOLE_BA()
            BA_ANZ.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Runs on leaving the path box. With manual entry on, it checks each folder of the typed path,
    ''' offers to create missing ones, then warns when the target PDF already exists.
    ''' </summary>
    Private Sub BA_ANZ_Leave(sender As Object, e As EventArgs) Handles BA_ANZ.Leave
        Dim AUSGABEPFADN As String = ""
        Dim DateiName As String = ""
        Dim AS1 As Integer = 0
        If CB_PFAD.Checked = True Then
            Try
                ' The text after the last backslash is the file name without the ".pdf" extension;
                ' everything before it is the folder path.
                Dim TX1() As String = BA_ANZ.Text.Split(CTI.ToChar("\"))
                AS1 = TX1.Length
                If AS1 > 1 Then
                    DateiName = TX1(AS1 - 1)
                End If


                ' The loop rebuilds the path one folder at a time from the first segment, so every
                ' level is checked in order.
                While 1 = 1
                    AUSGABEPFADN = ""
                    ' Example: "C:\Out\Rep\file" checks "C:", "C:\Out" and "C:\Out\Rep", and
                    ' DateiName becomes "file".
                    For I = 0 To TX1.Length - 2
                        If AUSGABEPFADN = "" Then
                            AUSGABEPFADN = TX1(I)
                        Else
                            AUSGABEPFADN = AUSGABEPFADN + "\" + TX1(I)
                        End If
                        If System.IO.Directory.Exists(AUSGABEPFADN) = False Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Das Verzeichnis '" + AUSGABEPFADN + "' ist nicht vorhanden!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Verzeichnis anlegen")
                            PutItemID(ASKText, "B1", "Abbruch")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "!")
                            DollarStatus = 0
                            ASK()

                            If DollarStatus = 1 Then
                                Try
                                    Directory.CreateDirectory(AUSGABEPFADN)
                                    ' After a folder is created the check starts over from the
                                    ' first segment, so the next missing level is offered in turn.
                                    Continue While

                                Catch ex As Exception
                                    Dim MyERR10 As New ERR(New Diagnostics.StackTrace, ex, False)
                                End Try

                            End If
                            ' Cancelling or a failed creation restores the path through L_HOLE_BA
                            ' and leaves the handler, so the PDF check and the status reset below
                            ' are skipped.
                            L_HOLE_BA()
                            Exit Sub
                        End If
                    Next
                    Exit While
                End While

                ' The file name is appended only once all folders exist, giving for example
                ' "C:\Out\Rep\file".
                AUSGABEPFADN = AUSGABEPFADN + "\" + DateiName

            Catch ex As Exception
                Dim MyERR6 As New ERR(New Diagnostics.StackTrace, ex, False)
            End Try
        End If

        ' An existing output file only triggers a warning; nothing here deletes or replaces it.
        If File.Exists(AUSGABEPFADN + ".pdf") = True Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Ausgabedatei:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", AUSGABEPFADN + ".pdf")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "ist bereits vorhanden!")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()

            If DollarStatus = 1 Then
                Dim myProcess As New Process
                Try
                    ' Confirming the warning starts Explorer without arguments; the path in BA_ANZ
                    ' is kept.
                    myProcess.StartInfo.FileName = "C:\windows\Explorer.exe"
                    myProcess.Start()
                Catch ex As Exception
                    Dim MyERR10 As New ERR(New Diagnostics.StackTrace, ex, False)
                End Try
            Else
                ' Cancelling restores the path through L_HOLE_BA.
                L_HOLE_BA()
            End If

        End If

        ' The status text is cleared on every path that reaches the end of the handler.
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Enter (key value 13) moves focus to F8; the other listed key values fall into empty cases
    ''' and do nothing.
    ''' </summary>
    Private Sub BA_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BA_ANZ.KeyDown
        Select Case e.KeyValue
            Case 13
                F8.Focus()
            Case 35

            Case 32
        End Select
    End Sub

    ''' <summary>
    ''' Opens KASTX009 modally with this form disabled while the dialog is shown.
    ''' </summary>
    Private Sub tsm_KASTX009_Click(sender As System.Object, e As EventArgs) Handles tsm_KASTX009.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim FORM1 As New System.Windows.Forms.Form
            ' My.Forms hands out the default instance of KASTX009; once it is disposed after
            ' closing, the next access creates a new one.
            FORM1 = My.Forms.KASTX009
            Try
                Me.Enabled = False
                FORM1.AutoScroll = True
                FORM1.ShowInTaskbar = False
                FORM1.ShowDialog()
                FORM1.Dispose()
            Catch ex As Exception
                Dim MyERR2 As New ERR(New Diagnostics.StackTrace, ex, False)
                ' Exit Sub inside the Try still runs the Finally, so this form is enabled again
                ' even when the dialog fails.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        Catch ex As Exception
        End Try
    End Sub

End Class
