' Loads single records for the form's certificate, exemption and UST1TG detail areas from the ODBC
' connection cnnPGMDBIBS, and fills the code-list tables for certificate kinds. Each Lese function
' queries by the current AktIDENT and a running number, fills a form-level DataTable through its
' adapter, and copies the first row into the matching controls. KeineEvents is set True before the
' controls are written and set back to False once they are all filled. LeseBescheinigungsarten
' reloads the certificate-kind list, reloads the certificate of the grid's active child row, and
' then sets the form level to 1 and calls Ebene.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports _4S.DTA
Imports VB = Microsoft.VisualBasic

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Development Area"

    ''' <summary>
    ''' Returns True once the controls show the record, or are blanked when no row matches, and
    ''' False after an exception has been passed to Fehlermeldung.
    ''' </summary>
    Private Function LeseGLBESCHEINIGUNG(ByVal ue_LFDNR As Integer) As Boolean

        Dim cmdDB As OdbcCommand = Nothing

        Dim dr As DataRow = Nothing

        Try
            ' Fill appends to the table, so the table is cleared first; otherwise Rows(0) could
            ' still be the record loaded earlier.
            dtGLBESCHEINIGUNG.Rows.Clear()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLBESCHEINIGUNG WHERE IDENT = ?" &
                   "   AND LFDNR = ?"
            cmdDB.CommandType = CommandType.Text

            ' ODBC parameters are matched by position, so IDENT must be added before LFDNR to
            ' match the order of the ? markers.
            cmdDB.Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT
            cmdDB.Parameters.Add("LFDNR", OdbcType.Int).Value = ue_LFDNR

            daGLBESCHEINIGUNG.SelectCommand = cmdDB
            daGLBESCHEINIGUNG.Fill(dtGLBESCHEINIGUNG)

            ' The flag stays True while the controls are written, so it covers every assignment in
            ' both branches below.
            KeineEvents = True
            If dtGLBESCHEINIGUNG.Rows.Count > 0 Then
                dr = dtGLBESCHEINIGUNG.Rows(0)
                uneSB_LFDNR.Value = iBSInt(dr("LFDNR"))
                ucboSB_ART.Value = dr("ART").ToString
                ' A date is shown only when it is later than the default Date value that Nothing
                ' stands for here; otherwise the control is emptied rather than showing that
                ' minimum date.
                If iBSDate(dr("GUELTIG_VON")) > Nothing Then
                    udteSB_GUELTIG_VON.DateTime = iBSDate(dr("GUELTIG_VON"))
                Else
                    udteSB_GUELTIG_VON.Value = Nothing
                End If
                If iBSDate(dr("GUELTIG_BIS")) > Nothing Then
                    udteSB_GUELTIG_BIS.DateTime = iBSDate(dr("GUELTIG_BIS"))
                Else
                    udteSB_GUELTIG_BIS.Value = Nothing
                End If
                ' Only for this one customer abbreviation is the archive ident shown, and values
                ' starting with "IBS" are hidden as an empty field. For other customers this
                ' branch leaves the field unchanged, while the no-row branch below always clears
                ' it.
                If iBSVariable.GLDLLVar.KundenKuerzel = "MUSTERFIRMA_NORD" Then
                    If Not iBSStr(dr("IDENT_ARCHIV")).StartsWith("IBS") Then
                        uteSB_IDENT_ARCHIV.Text = iBSStr(dr("IDENT_ARCHIV"))
                    Else
                        uteSB_IDENT_ARCHIV.Text = ""
                    End If
                End If
                uteSB_KTEXT.Text = iBSStr(dr("KTEXT"))
                ' A stored amount of 0 is shown as an empty field, so the control displays 0 and a
                ' missing amount the same way.
                If iBSDbl(dr("BETRAG1")) <> 0 Then
                    uneSB_BETRAG1.Value = iBSDbl(dr("BETRAG1"))
                Else
                    uneSB_BETRAG1.Value = Nothing
                End If
                If iBSDate(dr("DAT_WIEDERVORLAGE")) > Nothing Then
                    udteSB_DAT_WIEDERVORLAGE.DateTime = iBSDate(dr("DAT_WIEDERVORLAGE"))
                Else
                    udteSB_DAT_WIEDERVORLAGE.Value = Nothing
                End If
                uteSB_BEANTRAGT_VON.Text = dr("BEANTRAGT_VON").ToString

                If iBSDate(dr("BEANTRAGT_AM")) > Nothing Then
                    udteSB_BEANTRAGT_AM.DateTime = iBSDate(dr("BEANTRAGT_AM"))
                Else
                    udteSB_BEANTRAGT_AM.Value = Nothing
                End If
                If iBSDate(dr("ERHALTEN_AM")) > Nothing Then
                    udteSB_ERHALTEN_AM.DateTime = iBSDate(dr("ERHALTEN_AM"))
                Else
                    udteSB_ERHALTEN_AM.Value = Nothing
                End If
                uteSB_LTEXT.Text = iBSStr(dr("LTEXT"))
                ' These four audit fields are assigned directly, without the date check used
                ' above.
                udteDAT_ANL.DateTime = iBSDate(dr("DAT_ANL"))
                uteUSER_ANL.Text = iBSStr(dr("USER_ANL"))
                udteDAT_AEND.DateTime = iBSDate(dr("DAT_AEND"))
                uteUSER_AEND.Text = iBSStr(dr("USER_AEND"))
            Else
                ' No record matched, so every detail control is cleared, including the archive
                ' ident whatever the customer.
                uneSB_LFDNR.Value = Nothing
                ucboSB_ART.Value = Nothing
                udteSB_GUELTIG_VON.Value = Nothing
                udteSB_GUELTIG_BIS.Value = Nothing
                uteSB_IDENT_ARCHIV.Text = ""
                uteSB_KTEXT.Text = ""
                uneSB_BETRAG1.Value = Nothing
                udteSB_DAT_WIEDERVORLAGE.Value = Nothing
                uteSB_BEANTRAGT_VON.Text = ""
                udteSB_BEANTRAGT_AM.Value = Nothing
                udteSB_ERHALTEN_AM.Value = Nothing
                uteSB_LTEXT.Text = ""
                udteDAT_ANL.Value = Nothing
                uteUSER_ANL.Text = ""
                udteDAT_AEND.Value = Nothing
                uteUSER_AEND.Text = ""
            End If
            KeineEvents = False

            Return True

        Catch Exp As Exception
            Dim ST As New StackTrace()
            Dim Fehler As New Fehlermeldung(ST, Exp, , )
            Return False
        Finally

            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Works like LeseGLBESCHEINIGUNG but for the exemption record, and also resolves the
    ''' tax-office name and fills the amount fields according to the kind.
    ''' </summary>
    Private Function LeseGLFREISTELLUNG(ByVal ue_LFDNR As Integer) As Boolean

        Dim cmdDB As OdbcCommand = Nothing

        Dim dr As DataRow = Nothing

        Try
            dtGLFREISTELLUNG.Rows.Clear()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = ?" &
                   "   AND LFDNR = ?"
            cmdDB.CommandType = CommandType.Text

            cmdDB.Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT
            cmdDB.Parameters.Add("LFDNR", OdbcType.Int).Value = ue_LFDNR

            daGLFREISTELLUNG.SelectCommand = cmdDB
            daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)

            KeineEvents = True
            If dtGLFREISTELLUNG.Rows.Count > 0 Then
                dr = dtGLFREISTELLUNG.Rows(0)

                uneFS_LFDNR.Value = iBSInt(dr("LFDNR"))
                uosFS_ART.Value = dr("ART").ToString
                If iBSDate(dr("GUELTIG_VON")) > Nothing Then
                    udteFS_GUELTIG_VON.DateTime = iBSDate(dr("GUELTIG_VON"))
                Else
                    udteFS_GUELTIG_VON.Value = Nothing
                End If
                If iBSDate(dr("GUELTIG_BIS")) > Nothing Then
                    udteFS_GUELTIG_BIS.DateTime = iBSDate(dr("GUELTIG_BIS"))
                Else
                    udteFS_GUELTIG_BIS.Value = Nothing
                End If
                If iBSVariable.GLDLLVar.KundenKuerzel = "MUSTERFIRMA_NORD" Then
                    If Not iBSStr(dr("IDENT_ARCHIV")).StartsWith("IBS") Then
                        uteFS_IDENT_ARCHIV.Text = iBSStr(dr("IDENT_ARCHIV"))
                    Else
                        uteFS_IDENT_ARCHIV.Text = ""
                    End If
                End If
                ' The tax-office name is cleared first, so it stays empty when FIN_NR is 0 or when
                ' GET_FIFIAMT_1ROW returns Nothing.
                uteFS_T_FIN_NR.Text = ""
                ' Example: FIN_NR 2 sets the number field to 2 and shows the FINANZAMT text of the
                ' looked-up row with trailing blanks removed. FIN_NR 0 leaves the number field
                ' empty.
                If iBSInt(dr("FIN_NR")) > 0 Then
                    uneFS_FIN_NR.Value = iBSInt(dr("FIN_NR"))
                    Dim drFINAMT As DataRow = GET_FIFIAMT_1ROW(iBSInt(uneFS_FIN_NR.Value))
                    If Not drFINAMT Is Nothing Then
                        uteFS_T_FIN_NR.Text = drFINAMT("FINANZAMT").ToString.TrimEnd
                    End If
                Else
                    uneFS_FIN_NR.Value = Nothing
                End If
                ucboFS_FIRMA.Value = iBSInt(dr("FIRMA"))
                ' A BUNDESLAND of 0 or less is treated as unset and clears the combo.
                If iBSInt(dr("BUNDESLAND")) > 0 Then
                    ucboFS_BUNDESLAND.Value = iBSInt(dr("BUNDESLAND"))
                Else
                    ucboFS_BUNDESLAND.Value = Nothing
                End If
                uteFS_STEUER_NR.Text = dr("STEUER_NR").ToString
                uteFS_SICHERHEITS_NR.Text = dr("SICHERHEITS_NR").ToString
                ' This test reads the control set a few lines above, not the row. Only kind "N"
                ' shows FREIBETRAG and the three amounts; any other kind clears them, even if the
                ' row holds values.
                If uosFS_ART.Value.ToString = "N" Then
                    ucboFS_FREIBETRAG.Value = iBSInt(dr("FREIBETRAG"))
                    uneR_BETRAG.Value = iBSDbl(dr("R_BETRAG"))
                    uneZ_BETRAG.Value = iBSDbl(dr("Z_BETRAG"))
                    uneAB_STEUER.Value = iBSDbl(dr("AB_STEUER"))
                Else
                    ucboFS_FREIBETRAG.Value = Nothing
                    uneR_BETRAG.Value = Nothing
                    uneZ_BETRAG.Value = Nothing
                    uneAB_STEUER.Value = Nothing
                End If
            Else
                uneFS_LFDNR.Value = Nothing
                uosFS_ART.Value = Nothing
                udteFS_GUELTIG_VON.Value = Nothing
                udteFS_GUELTIG_BIS.Value = Nothing
                uteFS_IDENT_ARCHIV.Text = ""
                uneFS_FIN_NR.Value = Nothing
                uteFS_T_FIN_NR.Text = ""
                ucboFS_BUNDESLAND.Value = Nothing
                uteFS_STEUER_NR.Text = ""
                uteFS_SICHERHEITS_NR.Text = ""
                ' Unlike the other controls, the company combo is reset to 0 rather than Nothing.
                ucboFS_FIRMA.Value = 0
                ucboFS_FREIBETRAG.Value = Nothing
                uneR_BETRAG.Value = Nothing
                uneZ_BETRAG.Value = Nothing
                uneAB_STEUER.Value = Nothing
            End If
            KeineEvents = False

            Return True

        Catch Exp As Exception
            Dim ST As New StackTrace()
            Dim Fehler As New Fehlermeldung(ST, Exp, , )
            Return False
        Finally

            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Fills the UST1TG controls from a GLFREISTELLUNG row, using the same table, adapter and query
    ''' as LeseGLFREISTELLUNG, so calling it replaces the exemption data held in dtGLFREISTELLUNG.
    ''' </summary>
    Private Function LeseUST1TG(ByVal ue_LFDNR As Integer) As Boolean

        Dim cmdDB As OdbcCommand = Nothing

        Dim dr As DataRow = Nothing

        Try
            dtGLFREISTELLUNG.Rows.Clear()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = ?" &
                   "   AND LFDNR = ?"
            cmdDB.CommandType = CommandType.Text

            cmdDB.Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT
            cmdDB.Parameters.Add("LFDNR", OdbcType.Int).Value = ue_LFDNR

            daGLFREISTELLUNG.SelectCommand = cmdDB
            daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)

            KeineEvents = True
            If dtGLFREISTELLUNG.Rows.Count > 0 Then
                dr = dtGLFREISTELLUNG.Rows(0)

                uneUST1TG_LFDNR.Value = iBSInt(dr("LFDNR"))
                If iBSDate(dr("GUELTIG_VON")) > Nothing Then
                    udteUST1TG_GUELTIG_VON.DateTime = iBSDate(dr("GUELTIG_VON"))
                Else
                    udteUST1TG_GUELTIG_VON.Value = Nothing
                End If
                If iBSDate(dr("GUELTIG_BIS")) > Nothing Then
                    udteUST1TG_GUELTIG_BIS.DateTime = iBSDate(dr("GUELTIG_BIS"))
                Else
                    udteUST1TG_GUELTIG_BIS.Value = Nothing
                End If
                ' Same tax-office lookup as in the exemption reader: the name is cleared first and
                ' is filled only for a positive FIN_NR with a matching row.
                uteUST1TG_T_FIN_NR.Text = ""
                If iBSInt(dr("FIN_NR")) > 0 Then
                    uneUST1TG_FIN_NR.Value = iBSInt(dr("FIN_NR"))
                    Dim drFINAMT As DataRow = GET_FIFIAMT_1ROW(iBSInt(uneUST1TG_FIN_NR.Value))
                    If Not drFINAMT Is Nothing Then
                        uteUST1TG_T_FIN_NR.Text = drFINAMT("FINANZAMT").ToString.TrimEnd
                    End If
                Else
                    uneUST1TG_FIN_NR.Value = Nothing
                End If
                If iBSInt(dr("BUNDESLAND")) > 0 Then
                    ucboUST1TG_BUNDESLAND.Value = iBSInt(dr("BUNDESLAND"))
                Else
                    ucboUST1TG_BUNDESLAND.Value = Nothing
                End If
                uteUST1TG_STEUER_NR.Text = dr("STEUER_NR").ToString
            Else
                uneUST1TG_LFDNR.Value = Nothing
                udteUST1TG_GUELTIG_VON.Value = Nothing
                udteUST1TG_GUELTIG_BIS.Value = Nothing
                uneUST1TG_FIN_NR.Value = Nothing
                uteUST1TG_T_FIN_NR.Text = ""
                ucboUST1TG_BUNDESLAND.Value = Nothing
                uteUST1TG_STEUER_NR.Text = ""
                ' When no row is found, the three shared amount fields are also cleared, although
                ' the found branch never writes them.
                uneR_BETRAG.Value = Nothing
                uneZ_BETRAG.Value = Nothing
                uneAB_STEUER.Value = Nothing
            End If
            KeineEvents = False

            Return True

        Catch Exp As Exception
            Dim ST As New StackTrace()
            Dim Fehler As New Fehlermeldung(ST, Exp, , )
            Return False
        Finally

            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Returns nothing; an exception is passed to Fehlermeldung, and the command and adapter are
    ''' disposed in every case.
    ''' </summary>
    Private Sub LeseBescheinigungsarten()
        Dim cmdDB As OdbcCommand = Nothing
        Dim daDB As OdbcDataAdapter = Nothing
        Dim SQL As String = Nothing
        Dim drNEW As DataRow

        Dim drSB_ART As DataRow

        Try

            ' The combo value is reset before its list table is cleared and refilled, so it does
            ' not keep a kind that the new list may not contain.
            ucboSB_ART.Value = Nothing
            dtSB_ART.Rows.Clear()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS

            ' AKTUELLE_FIRMA counts the GLBESCHARTFA links between each kind and the current
            ' company. Example: a kind with one link row for that company gets 1, and a kind with
            ' no link row gets 0.
            cmdDB.CommandText = "SELECT ART, BEZ AS T_ART," &
                                " (SELECT COUNT(*) FROM GLBESCHARTFA" &
                                " WHERE GLBESCHARTFA.FIRMA = ? AND GLBESCHARTFA.ART = GLBESCHART.ART)" &
                                " AS AKTUELLE_FIRMA" &
                                " FROM GLBESCHART" &
                                " ORDER BY ART ASC"
            cmdDB.CommandType = CommandType.Text

            ' The subquery's only parameter is the current company from GLDLLVar.Firma.
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

            daDB = New OdbcDataAdapter(cmdDB)
            daDB.Fill(dtSB_ART)

            ' Adds to dtHIART only the kinds not already there. A kind that is already present
            ' keeps its earlier T_ART and AKTUELLE_FIRMA, even if the database now has different
            ' values.
            For Each drSB_ART In dtSB_ART.Rows
                If dtHIART.Select("ART='" & iBSStr(drSB_ART("ART")) & "'").Length = 0 Then
                    drNEW = dtHIART.NewRow
                    drNEW("ART") = iBSStr(drSB_ART("ART"))
                    drNEW("T_ART") = iBSStr(drSB_ART("T_ART"))
                    drNEW("AKTUELLE_FIRMA") = iBSInt(drSB_ART("AKTUELLE_FIRMA"))
                    dtHIART.Rows.Add(drNEW)
                End If
            Next

            ' Only rows of band 1 in ugSB carry a LFDNR to load; with no active row, or an active
            ' row in another band, the certificate controls are left as they are.
            If Not ugSB.ActiveRow Is Nothing Then
                If ugSB.ActiveRow.Band.Index = 1 Then
                    LeseGLBESCHEINIGUNG(iBSInt(ugSB.ActiveRow.Cells("LFDNR").Value))
                End If
            End If
            ' The level is set to 1 before Ebene is called, so Ebene runs with iBSEbene equal to
            ' 1.
            iBSEbene = 1
            Ebene()

        Catch Exp As Exception
            Dim ST As New StackTrace()
            Dim Fehler As New Fehlermeldung(ST, Exp, , )
        Finally
            If Not daDB Is Nothing Then
                daDB.Dispose()
            End If
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub

#End Region

End Class
