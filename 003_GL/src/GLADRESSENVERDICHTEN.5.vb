' Builds an audit row for each table row tied to an address consolidation, checks the grid marks
' that choose the main address, and writes all changed tables inside the shared transaction
' transPGM. Pruefungen must run first: it sets IDENT_HAUPTADRESSE, which MacheGLADRESSENVERD then
' stamps into the HIDENT column of every audit row it adds to dtGLADRESSENVERD. Each audit row
' carries a tab-separated key made of "column=value" pairs, which MacheGLADRESSENVERD_SCHLUESSEL
' assembles in a fixed per-table order. UpdateTabellen then writes the audit table first, then the
' address tables with change logging, then only the module tables whose Mit flags are True. The
' Load handler opens cnnPGM and runs InitPGM, and FormClosing closes that connection again.
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Verdichtung "

    ''' <summary>
    ''' Adds one audit row to dtGLADRESSENVERD for a row of table ue_TABELLE and returns True once
    ''' the row is in the table. On any exception the error is reported through Fehlermeldung, False
    ''' is returned and the row is not added. The row reaches the database only when UpdateTabellen
    ''' runs.
    ''' </summary>
    Private Function MacheGLADRESSENVERD(ByRef ue_VIDENT As Long,
                                         ByRef ue_TABELLE As String,
                                         ByRef ue_TABFELD As String,
                                         ByRef ue_DataRow As DataRow) As Boolean

        Try
            ' NewRow only gives a row with the table's columns; it joins dtGLADRESSENVERD when
            ' Rows.Add runs at the end, so a failure before that leaves the table unchanged.
            Dim drNEU As DataRow = dtGLADRESSENVERD.NewRow
            drNEU("VIDENT") = ue_VIDENT
            ' The shared counter is raised before use, so each call takes the next number, e.g. a
            ' maximum of 7 gives LFDNR 8. The increment stays even if a later step throws, which
            ' leaves a gap in the numbering but no duplicate.
            GLADRESSENVERD_LFDNR_MAX += 1
            drNEU("LFDNR") = GLADRESSENVERD_LFDNR_MAX
            ' IDENT_HAUPTADRESSE is the value Pruefungen last set, so every audit row of one run
            ' points to the same main address.
            drNEU("HIDENT") = IDENT_HAUPTADRESSE
            drNEU("TABELLE") = ue_TABELLE
            drNEU("TABFELD") = ue_TABFELD
            Dim mySCHLUESSEL As String
            mySCHLUESSEL = ""
            ' Each known table name selects its key columns in a fixed order. An empty name or any
            ' name not listed here leaves the key as "", so adding a table means adding its case
            ' here.
            Select Case ue_TABELLE
                Case ""
                Case "BV_AVAL"
                    ' Text parts are trimmed at the end only, e.g. NR_AVAL "A12  " gives
                    ' "NR_AVAL=A12".
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NR_AVAL", _
                                                                  iBSStr(ue_DataRow("NR_AVAL")).TrimEnd)
                Case "BV_BUERG"
                    ' FIRMA 1 and KTO 4711 give "FIRMA=1" followed by a tab and "ID=4711". The
                    ' part labelled ID takes its value from the KTO column.
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "ID", _
                                                                  iBSLng(ue_DataRow("KTO")).ToString)
                Case "FIPERS"
                    ' The key mixes trimmed text (KTOA) with numbers turned into text (FIRMA,
                    ' KTO), in the order FIRMA, KTOA, KTO.
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "KTOA", _
                                                                  iBSStr(ue_DataRow("KTOA")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "KTO", _
                                                                  iBSLng(ue_DataRow("KTO")).ToString)
                Case "GETDGDAT"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    ' The part labelled GNR takes its value from the KTOA column, read as a Long.
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "GNR", _
                                                                  iBSLng(ue_DataRow("KTOA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "DATEN_GRUPPE", _
                                                                  iBSInt(ue_DataRow("DATEN_GRUPPE")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "DATEN_NR", _
                                                                  iBSInt(ue_DataRow("DATEN_NR")).ToString)
                Case "KABPRO"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSStr(ue_DataRow("NUMMER")).TrimEnd)
                Case "KABRKO"
                    ' This table needs five parts, with TYP and NUMMER as trimmed text and JAHR
                    ' and BKR as numbers.
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "TYP", _
                                                                  iBSStr(ue_DataRow("TYP")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "JAHR", _
                                                                  iBSInt(ue_DataRow("JAHR")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "BKR", _
                                                                  iBSInt(ue_DataRow("BKR")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSStr(ue_DataRow("NUMMER")).TrimEnd)
                Case "KABBIE"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "PROJEKT", _
                                                                  iBSStr(ue_DataRow("PROJEKT")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSStr(ue_DataRow("NUMMER")).TrimEnd)
                Case "KABGOZ"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "PROJEKT", _
                                                                  iBSStr(ue_DataRow("PROJEKT")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "GEWERK", _
                                                                  iBSStr(ue_DataRow("GEWERK")).TrimEnd)
                    ' OZ stays text and SUB is read as a Long, so the key ends like "OZ=01.02"
                    ' followed by a tab and "SUB=3".
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "OZ", _
                                                                  iBSStr(ue_DataRow("OZ")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "SUB", _
                                                                  iBSLng(ue_DataRow("SUB")).ToString)
                Case "KABKOS"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "PROJEKT", _
                                                                  iBSStr(ue_DataRow("PROJEKT")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "IDENT", _
                                                                  iBSLng(ue_DataRow("IDENT")).ToString)
                Case "KABKTR"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "PROJEKT", _
                                                                  iBSStr(ue_DataRow("PROJEKT")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSStr(ue_DataRow("NUMMER")).TrimEnd)
                Case "KABLIE"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "PROJEKT", _
                                                                  iBSStr(ue_DataRow("PROJEKT")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "LIEFERANT", _
                                                                  iBSLng(ue_DataRow("LIEFERANT")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "LSCHEIN", _
                                                                  iBSStr(ue_DataRow("LSCHEIN")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "ARTIKEL", _
                                                                  iBSStr(ue_DataRow("ARTIKEL")).TrimEnd)
                Case "KABPRI"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "PROJEKT", _
                                                                  iBSStr(ue_DataRow("PROJEKT")).TrimEnd)
                    ' NUMMER is read as a Long here and in KABRAB, but kept as trimmed text in
                    ' KABPRO, KABRKO, KABBIE, KABKTR, KABPRN and KASGEW, so the same column name
                    ' is written in two formats across tables.
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSLng(ue_DataRow("NUMMER")).ToString)
                Case "KABPRN"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "PROJEKT", _
                                                                  iBSStr(ue_DataRow("PROJEKT")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSStr(ue_DataRow("NUMMER")).TrimEnd)
                Case "KABRAB"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "JAHR", _
                                                                  iBSInt(ue_DataRow("JAHR")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "BKR", _
                                                                  iBSInt(ue_DataRow("BKR")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSLng(ue_DataRow("NUMMER")).ToString)
                Case "KASGEW"
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "FIRMA", _
                                                                  iBSInt(ue_DataRow("FIRMA")).ToString)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "TYP", _
                                                                  iBSStr(ue_DataRow("TYP")).TrimEnd)
                    mySCHLUESSEL = MacheGLADRESSENVERD_SCHLUESSEL(mySCHLUESSEL, _
                                                                  "NUMMER", _
                                                                  iBSStr(ue_DataRow("NUMMER")).TrimEnd)
            End Select
            ' The finished key is stored together with the creation time and the current user.
            drNEU("SCHLUESSEL") = mySCHLUESSEL
            drNEU("DAT_ANL") = AktZeitMarke
            drNEU("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
            ' From here the row has the Added state, so the InsertCommand of daGLADRESSENVERD
            ' writes it during UpdateTabellen.
            dtGLADRESSENVERD.Rows.Add(drNEU)
            MacheGLADRESSENVERD = True
        Catch ex As Exception
            Dim SF As New StackTrace
            ' The Fehlermeldung object reports the error; the caller only sees the False result.
            Dim lResponsestopCode As New Fehlermeldung(SF, ex, False, "")
            MacheGLADRESSENVERD = False
        End Try

    End Function

    ''' <summary>
    ''' Appends one "name=value" pair to ue_SCHLUESSEL and returns the longer key. For example, ""
    ''' with FIRMA and 1 gives "FIRMA=1", and that result with KTO and 5 gives "FIRMA=1", a tab,
    ''' "KTO=5". On an exception it reports the error and returns the key built so far.
    ''' </summary>
    Private Function MacheGLADRESSENVERD_SCHLUESSEL(ByVal ue_SCHLUESSEL As String, _
                                                    ByVal ue_ID As String, _
                                                    ByVal ue_VALUE As String) As String

        Try
            ' The tab goes only between pairs, so the first pair has no leading separator.
            If Not ue_SCHLUESSEL = "" Then
                ue_SCHLUESSEL &= vbTab
            End If
            MacheGLADRESSENVERD_SCHLUESSEL = ue_SCHLUESSEL & ue_ID & "=" & ue_VALUE
        Catch ex As Exception
            Dim SF As New StackTrace
            Dim lResponsestopCode As New Fehlermeldung(SF, ex, False, "")
            MacheGLADRESSENVERD_SCHLUESSEL = ue_SCHLUESSEL
        End Try

    End Function

#End Region

#Region " Direktiven "

    ''' <summary>
    ''' Checks the marks in ugVerdichten before a consolidation and returns True only when exactly
    ''' one row has XMAIN set, that row has a positive IDENT, and at least one row has XVERDI set.
    ''' The checks run in that order, and the first one that fails shows its message and returns
    ''' False.
    ''' </summary>
    Private Function Pruefungen() As Boolean

        ' Both counters start at 0.
        Dim myANZ_MAIN As Integer = New Integer
        Dim myANZ_VERDI As Integer = New Integer
        Try
            ' Reset so that a value from an earlier run is never reused. If no row is marked, it
            ' stays 0.
            IDENT_HAUPTADRESSE = 0
            Dim lugVerdichtenEnumerator As RowEnumerator = ugVerdichten.Rows.GetEnumerator
            Do While lugVerdichtenEnumerator.MoveNext
                With lugVerdichtenEnumerator.Current
                    If iBSBool(.Cells("XMAIN").Value) = True Then
                        myANZ_MAIN += 1
                        ' With several XMAIN rows this keeps the IDENT of the last one. The value
                        ' stays set even when the checks below return False.
                        IDENT_HAUPTADRESSE = iBSLng(.Cells("IDENT").Value)
                    End If
                    ' Counted on its own, so a row marked both XMAIN and XVERDI counts toward both
                    ' totals.
                    If iBSBool(.Cells("XVERDI").Value) = True Then
                        myANZ_VERDI += 1
                    End If
                End With
            Loop
            ' E.g. two XMAIN rows give the "more than one" message even when both IDENTs are
            ' valid.
            If myANZ_MAIN = 0 Then
                MessageBox.Show("Keine Hauptadresse markiert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf myANZ_MAIN > 1 Then
                MessageBox.Show("Mehr als eine Hauptadresse markiert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf Not IDENT_HAUPTADRESSE > 0 Then
                MessageBox.Show("IDENT der Hauptadresse ist falsch.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf myANZ_VERDI = 0 Then
                ' At least one XVERDI row is required; their number is not limited.
                MessageBox.Show("Welche Adresse soll verdichtet werden?", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Dim SF As New StackTrace
            Dim lResponsestopCode As New Fehlermeldung(SF, ex, False, "")
            Return False
        End Try

    End Function

#End Region

#Region " Update Tabellen "

    ''' <summary>
    ''' Writes every changed DataTable through its adapter with transPGM set on the command that
    ''' will run. It neither commits nor rolls back, so the caller owns the transaction. It returns
    ''' True only if every step ran without an exception; after a failure, the steps already run
    ''' remain pending in transPGM.
    ''' </summary>
    Private Function UpdateTabellen() As Boolean

        Try
            ' Only the InsertCommand is bound, which covers the audit rows because
            ' MacheGLADRESSENVERD adds them as new rows.
            daGLADRESSENVERD.InsertCommand.Transaction = transPGM
            daGLADRESSENVERD.Update(dtGLADRESSENVERD)
            daGLADRES.UpdateCommand.Transaction = transPGM
            ' The change log is written before Update. By default Update accepts the changes of
            ' each row it writes, so the pending state is still present only at this point.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADRES", dtGLADRES, transPGM)
            daGLADRES.Update(dtGLADRES)
            ' GLADAP, GLBANKVERB, GLFREISTELLUNG and GLBESCHEINIGUNG bind their InsertCommand,
            ' while GLADRES and FIPERS bind their UpdateCommand.
            daGLADAP.InsertCommand.Transaction = transPGM
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADAP", dtGLADAP, transPGM)
            daGLADAP.Update(dtGLADAP)
            daGLBANKVERB.InsertCommand.Transaction = transPGM
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLBANKVERB", dtGLBANKVERB, transPGM)
            daGLBANKVERB.Update(dtGLBANKVERB)
            daGLFREISTELLUNG.InsertCommand.Transaction = transPGM
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLFREISTELLUNG", dtGLFREISTELLUNG, transPGM)
            daGLFREISTELLUNG.Update(dtGLFREISTELLUNG)
            daGLBESCHEINIGUNG.InsertCommand.Transaction = transPGM
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLBESCHEINIGUNG", dtGLBESCHEINIGUNG, transPGM)
            daGLBESCHEINIGUNG.Update(dtGLBESCHEINIGUNG)
            daFIPERS.UpdateCommand.Transaction = transPGM
            ' The call runs once for each FIPERS row with that row and its own FIRMA. An empty
            ' table writes no change log entry.
            For Each lrowFIPERS As DataRow In dtFIPERS.Rows
                VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(iBSInt(lrowFIPERS.Item("FIRMA")), iBSVariable.GLDLLVar.Benutzer, Me.Name, "FIPERS", lrowFIPERS, transPGM)
            Next
            daFIPERS.Update(dtFIPERS)
            ' Tables whose flag is False are not written at all, even if their DataTables hold
            ' changes.
            If MitBV = True Then
                daBV_AVAL.UpdateCommand.Transaction = transPGM
                daBV_AVAL.Update(dtBV_AVAL)
                daBV_BUERG.UpdateCommand.Transaction = transPGM
                daBV_BUERG.Update(dtBV_BUERG)
            End If
            If MitGE = True Then
                daGETDGDAT.UpdateCommand.Transaction = transPGM
                daGETDGDAT.Update(dtGETDGDAT)
            End If
            ' MitKA gates every KAB table and KASGEW. Within it, KABPRO and KASGEW need only
            ' MitKA, and each other table also needs its own flag.
            If MitKA = True Then
                daKABPRO.UpdateCommand.Transaction = transPGM
                daKABPRO.Update(dtKABPRO)
                If MitKABRKO = True Then
                    daKABRKO.UpdateCommand.Transaction = transPGM
                    daKABRKO.Update(dtKABRKO)
                End If
                If MitKABBIE = True Then
                    daKABBIE.UpdateCommand.Transaction = transPGM
                    daKABBIE.Update(dtKABBIE)
                End If
                If MitKABGOZ = True Then
                    daKABGOZ.UpdateCommand.Transaction = transPGM
                    daKABGOZ.Update(dtKABGOZ)
                End If
                If MitKABKOS = True Then
                    daKABKOS.UpdateCommand.Transaction = transPGM
                    daKABKOS.Update(dtKABKOS)
                End If
                If MitKABKTR = True Then
                    daKABKTR.UpdateCommand.Transaction = transPGM
                    daKABKTR.Update(dtKABKTR)
                End If
                If MitKABLIE = True Then
                    daKABLIE.UpdateCommand.Transaction = transPGM
                    daKABLIE.Update(dtKABLIE)
                End If
                If MitKABPRI = True Then
                    daKABPRI.UpdateCommand.Transaction = transPGM
                    daKABPRI.Update(dtKABPRI)
                End If
                If MitKABPRN = True Then
                    daKABPRN.UpdateCommand.Transaction = transPGM
                    daKABPRN.Update(dtKABPRN)
                End If
                If MitKABRAB = True Then
                    daKABRAB.UpdateCommand.Transaction = transPGM
                    daKABRAB.Update(dtKABRAB)
                End If
                daKASGEW.UpdateCommand.Transaction = transPGM
                daKASGEW.Update(dtKASGEW)
            End If
            UpdateTabellen = True
        Catch ex As Exception
            Dim SF As New StackTrace
            Dim lResponsestopCode As New Fehlermeldung(SF, ex, False, "")
            UpdateTabellen = False
        End Try

    End Function

#End Region

#Region " Forminitialisierung "

    ''' <summary>
    ''' Checks the licence first and closes the form without any further setup if it is missing.
    ''' Otherwise it opens cnnPGM and runs InitPGM, and it sets KeineEvents to False only after
    ''' InitPGM and the translation have both succeeded.
    ''' </summary>
    Private Sub GLADRESSENVERDICHTEN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not LizenzOK("GLADRESSENVERDICHTEN", "PROGRAMM", True) Then
            MessageBox.Show("Die Lizenz für dieses Programm fehlt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                ' The stored start position is applied only when the form runs from the menu
                ' program.
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
            ' The firm number is padded to three digits, e.g. firm 5 gives "Firma 005 : " before
            ' the existing title.
            Me.Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Me.Text
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")
            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' The connection must be open before InitPGM, and it stays open for the form's
            ' lifetime until FormClosing.
            cnnPGM.Open()
            If Not InitPGM() Then
                Me.Close()
            Else
                iBSTranslate.iBSTranslateControl(Me)
                KeineEvents = False
            End If
        End If

    End Sub

#End Region

#Region " Formabschluß "

    ''' <summary>
    ''' Calls the myPGMEnde callback with the form name only for a non-modal form with a callback
    ''' set, then closes the connection opened in Load.
    ''' </summary>
    Private Sub GLADRESSENVERDICHTEN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not Me.Modal AndAlso Not myPGMEnde Is Nothing Then
            myPGMEnde(Me.Name)
        End If
        cnnPGM.Close()

    End Sub

#End Region

#Region " Menu "

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Sends F1 as a keystroke so the menu item triggers the same help as the F1 key.
        SendKeys.Send("{F1}")
    End Sub

#End Region

#Region " Command-Button "

    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' Closing runs the FormClosing handler, which calls back and closes cnnPGM.
        Me.Close()
    End Sub

#End Region

#Region " POS1-Button "

#End Region

#Region " PREV-Button "

#End Region

#Region " NEXT-Button "

#End Region

#Region " ENDE-Button "

#End Region

#Region " Grid verdichten "

    ''' <summary>
    ''' Removes the selection from the active row after every selection change, so grid selection
    ''' plays no part. Pruefungen reads only the XMAIN and XVERDI cells. If there is no active row,
    ''' the resulting exception is reported through Fehlermeldung and otherwise ignored.
    ''' </summary>
    Private Sub ugVerdichten_AfterSelectChange(ByVal sender As System.Object, _
                                    ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) _
                                    Handles ugVerdichten.AfterSelectChange
        Try
            ugVerdichten.ActiveRow.Selected = False
        Catch ex As Exception
            Dim SF As New StackTrace

            Dim lResponsestopCode As New Fehlermeldung(SF, ex, False, "")

        End Try
    End Sub

#End Region

End Class
