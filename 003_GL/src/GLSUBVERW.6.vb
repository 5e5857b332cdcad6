' Loads this form's program parameters, deletes records from three grids, hands out the next
' running numbers and validates entries before saving. The three delete routines follow the same
' path. After a confirmation prompt they open transPGM on cnnPGMDBIBS, mark row 0 of the detail
' table deleted, log it through SchreibeGLTABCHANGE, push it with the data adapter and commit.
' They then remove the matching LFDNR from the HI table and reset the form with iBSEbene = 1 and
' Ebene(). NextSB_LFDNR and NextFS_UST1TG_LFDNR share transPGM and AktIDENT with these routines.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports sev.DTA
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLSUBVERW
    Inherits iBSForm

    '@@@CompCode
    Private Sub LeseProgrammParameter()
        ' Parameters come from one GLPARAM row keyed "GLSUBVERW". Its DATEN text is searched per
        ' key by GetItemID. Every field gets a defined value even when the row is missing.
        Try
            ' Reset first so that FS2KTO is off unless the stored value reads exactly "JA", and
            ' also when an exception occurs before the assignments below.
            PAR_FS2KTO = False

            Dim DRPAR As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "GLSUBVERW", "*")
            If DRPAR IsNot Nothing Then
                If UFModule.GetItemID(DRPAR("DATEN").ToString, "FS2KTO") = "JA" Then PAR_FS2KTO = True
                PAR_SDS_ID_ZUSATZ = iBSInt(UFModule.GetItemID(DRPAR("DATEN").ToString, "SDS_ID_ZUSATZ"))
                PAR_EIBE_user = UFModule.GetItemID(DRPAR("DATEN").ToString, "EIBE_USER")
                PAR_EIBE_key = UFModule.GetItemID(DRPAR("DATEN").ToString, "EIBE_KEY")
            Else
                PAR_FS2KTO = False
                PAR_SDS_ID_ZUSATZ = 0
                PAR_EIBE_user = ""
                PAR_EIBE_key = ""
            End If

            ' The EIBE button needs both credentials. A value that is only blanks counts as
            ' missing, so "  " for either one disables the button.
            If PAR_EIBE_user.Trim = "" OrElse PAR_EIBE_key.Trim = "" Then
                btnEIBE.Enabled = False
            Else
                btnEIBE.Enabled = True
            End If

            ' Band index 1 is the child band of ugSB. Only when such a row is active is its
            ' certificate reloaded, using that row's LFDNR.
            If ugSB.ActiveRow IsNot Nothing AndAlso ugSB.ActiveRow.Band.Index = 1 Then LeseGLBESCHEINIGUNG(iBSInt(ugSB.ActiveRow.Cells("LFDNR").Value))

            ' Level 1 is set before Ebene() runs, so the form ends in the state Ebene() builds for
            ' that level.
            iBSEbene = 1
            Ebene()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    '@@@CompCode
    Private Sub LoeschenFS()
        Dim Command As OdbcCommand = Nothing
        Dim AcLfdnr = 0

        ' Nothing happens for LFDNR 0 or less, which means no record is loaded. Any exception,
        ' including one from a missing active grid row, is passed to Fehlermeldung with the stack
        ' trace.
        Try
            Dim Index As Integer = ugFS.ActiveRow.Index

            If iBSInt(uneFS_LFDNR.Value) > 0 Then
                ' A record of type "N" is blocked once any of R_BETRAG, Z_BETRAG or AB_STEUER is
                ' non-zero. For example, R_BETRAG = 0 and AB_STEUER = 12.50 refuses the delete,
                ' while all three at 0 allows it. Other types are never blocked here.
                If iBSStr(dtGLFREISTELLUNG.Rows(0).Item("ART")) = "N" AndAlso ((iBSDec(dtGLFREISTELLUNG.Rows(0).Item("R_BETRAG")) <> 0) OrElse (iBSDec(dtGLFREISTELLUNG.Rows(0).Item("Z_BETRAG")) <> 0) OrElse (iBSDec(dtGLFREISTELLUNG.Rows(0).Item("AB_STEUER")) <> 0)) Then
                    MessageBox.Show("Der Satz enthält bereits Werte und kann nicht gelöscht werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Button2 makes "No" the default, so pressing Enter does not delete.
                    If MessageBox.Show("Soll der Satz wirklich gelöscht werden ?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Index = ugFS.ActiveRow.Index
                        ' The delete, the change log entry and the adapter update all share
                        ' transPGM, so they are committed together or not at all.
                        transPGM = cnnPGMDBIBS.BeginTransaction
                        daGLFREISTELLUNG.DeleteCommand.Transaction = transPGM
                        dtGLFREISTELLUNG.Rows(0).Delete()
                        Try
                            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Name, "GLFREISTELLUNG", dtGLFREISTELLUNG.Rows(0), transPGM)
                            daGLFREISTELLUNG.Update(dtGLFREISTELLUNG)
                            transPGM.Commit()
                            ' Only after the commit is the first row with the same LFDNR removed
                            ' from dtHIFREISTELLUNG. AcceptChanges drops it at once instead of
                            ' leaving a pending deletion.
                            For i As Integer = 0 To dtHIFREISTELLUNG.Rows.Count - 1
                                If iBSInt(dtHIFREISTELLUNG.Rows(i).Item("LFDNR")) = iBSInt(uneFS_LFDNR.Value) Then
                                    dtHIFREISTELLUNG.Rows(i).Delete()
                                    dtHIFREISTELLUNG.AcceptChanges()
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                            ' Rollback undoes the database work. RejectChanges restores the
                            ' deleted row in dtGLFREISTELLUNG so the form still shows the record.
                            transPGM.Rollback()
                            dtGLFREISTELLUNG.RejectChanges()
                            MessageBox.Show("Satz kann nicht gelöscht werden [" + ex.Message.ToString + "]", Text, MessageBoxButtons.OK)
                        End Try

                    Else
                    End If

                    ' This reset and the reselection below run whether the user confirmed or
                    ' declined.
                    iBSEbene = 1
                    Ebene()

                    ' Index is the position of the row before the delete. If 3 rows were at
                    ' positions 0–2 and position 2 was deleted, Rows.Count equals 2, so position 1
                    ' becomes active. If position 1 of 4 was deleted, position 1 now holds the
                    ' former next row and is activated.
                    If Index > 0 And ugFS.Rows.Count = Index Then
                        ugFS.Rows(Index - 1).Activated = True
                        AcLfdnr = iBSInt(ugFS.ActiveRow.Cells("LFDNR").Value)
                    ElseIf Index > 0 Then
                        ugFS.Rows(Index).Activated = True
                        AcLfdnr = iBSInt(ugFS.ActiveRow.Cells("LFDNR").Value)
                    ElseIf Index = 0 And dtHIFREISTELLUNG.Rows.Count > 0 Then
                        ugFS.Rows(Index).Activated = True
                        AcLfdnr = iBSInt(ugFS.ActiveRow.Cells("LFDNR").Value)
                    Else
                        LeseGLFREISTELLUNG(0)
                    End If

                    uneFS_LFDNR.Focus()
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    '@@@CompCode
    Private Sub LoeschenSB()
        Dim Command As OdbcCommand = Nothing
        Dim AcLfdnr = 0

        Try
            ' The parent row is captured before the delete because the active child row is gone
            ' afterwards. For a top-level row ParentRow is Nothing and no row is reactivated
            ' later.
            Dim VZ As UltraGridRow = ugSB.ActiveRow.ParentRow
            Dim Index As Integer = ugSB.ActiveRow.Index

            If iBSInt(uneSB_LFDNR.Value) > 0 Then
                If MessageBox.Show("Soll der Satz wirklich gelöscht werden ?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Index = ugSB.ActiveRow.Index
                    transPGM = cnnPGMDBIBS.BeginTransaction
                    ' Only DeleteCommand is bound to the transaction, as the adapter's Update
                    ' issues nothing but this delete here.
                    daGLBESCHEINIGUNG.DeleteCommand.Transaction = transPGM
                    dtGLBESCHEINIGUNG.Rows(0).Delete()
                    Try
                        VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Name, "GLBESCHEINIGUNG", dtGLBESCHEINIGUNG.Rows(0), transPGM)
                        daGLBESCHEINIGUNG.Update(dtGLBESCHEINIGUNG)
                        transPGM.Commit()
                        ' The first entry with the deleted LFDNR is removed from dtHIBESCHEINIGUNG
                        ' and accepted at once, so no pending deletion remains.
                        For i As Integer = 0 To dtHIBESCHEINIGUNG.Rows.Count - 1
                            If iBSInt(dtHIBESCHEINIGUNG.Rows(i).Item("LFDNR")) = iBSInt(uneSB_LFDNR.Value) Then
                                dtHIBESCHEINIGUNG.Rows(i).Delete()
                                dtHIBESCHEINIGUNG.AcceptChanges()
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        transPGM.Rollback()
                        ' RejectChanges brings the deleted row back into dtGLBESCHEINIGUNG after
                        ' the rollback, keeping the form consistent with the database.
                        dtGLBESCHEINIGUNG.RejectChanges()
                        MessageBox.Show("Satz kann nicht gelöscht werden [" + ex.Message.ToString + "]", Text, MessageBoxButtons.OK)
                    End Try
                Else
                End If

                iBSEbene = 1
                Ebene()

                ' After Ebene() the parent row is activated again, so the selection stays within
                ' the same group.
                If VZ IsNot Nothing Then VZ.Activated = True
                uneSB_LFDNR.Focus()
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    '@@@CompCode
    Private Sub LoeschenUST1TG()
        Dim Command As OdbcCommand = Nothing
        Dim AcLfdnr = 0

        Try
            ' Same flow as LoeschenFS, but on the dtGLFREISTELLUNG / daGLFREISTELLUNG tables with
            ' the UST1TG grid and LFDNR field. There is no check on stored amounts before
            ' deleting.
            Dim Index As Integer = ugUST1TG.ActiveRow.Index

            If iBSInt(uneUST1TG_LFDNR.Value) > 0 Then
                If MessageBox.Show("Soll der Satz wirklich gelöscht werden ?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Index = ugUST1TG.ActiveRow.Index
                    transPGM = cnnPGMDBIBS.BeginTransaction
                    daGLFREISTELLUNG.DeleteCommand.Transaction = transPGM
                    dtGLFREISTELLUNG.Rows(0).Delete()
                    Try
                        VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Name, "GLFREISTELLUNG", dtGLFREISTELLUNG.Rows(0), transPGM)
                        daGLFREISTELLUNG.Update(dtGLFREISTELLUNG)
                        transPGM.Commit()
                        For i As Integer = 0 To dtHIFREISTELLUNG.Rows.Count - 1
                            If iBSInt(dtHIFREISTELLUNG.Rows(i).Item("LFDNR")) = iBSInt(uneUST1TG_LFDNR.Value) Then
                                dtHIFREISTELLUNG.Rows(i).Delete()
                                dtHIFREISTELLUNG.AcceptChanges()
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        transPGM.Rollback()
                        dtGLFREISTELLUNG.RejectChanges()
                        MessageBox.Show("Satz kann nicht gelöscht werden [" + ex.Message.ToString + "]", Text, MessageBoxButtons.OK)
                    End Try
                Else
                End If

                iBSEbene = 1
                Ebene()

                ' Reselection follows the same rules as in LoeschenFS. The last position falls
                ' back one row, any other position keeps its index, and an empty result calls
                ' LeseUST1TG with 0.
                If Index > 0 And ugUST1TG.Rows.Count = Index Then
                    ugUST1TG.Rows(Index - 1).Activated = True
                    AcLfdnr = iBSInt(ugUST1TG.ActiveRow.Cells("LFDNR").Value)
                ElseIf Index > 0 Then
                    ugUST1TG.Rows(Index).Activated = True
                    AcLfdnr = iBSInt(ugUST1TG.ActiveRow.Cells("LFDNR").Value)
                ElseIf Index = 0 And dtHIFREISTELLUNG.Rows.Count > 0 Then
                    ugUST1TG.Rows(Index).Activated = True
                    AcLfdnr = iBSInt(ugUST1TG.ActiveRow.Cells("LFDNR").Value)
                Else
                    LeseUST1TG(0)
                End If

                uneUST1TG_LFDNR.Focus()
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    '@@@CompCode
    Private Function NextSB_LFDNR() As Integer
        ' The next number is one above the highest LFDNR for the current AktIDENT. With stored
        ' numbers 1, 2 and 5 it returns 6, so gaps are not reused.
        Dim Command As OdbcCommand = Nothing
        Dim result As Integer

        Try
            Command = New OdbcCommand
            Command.Connection = cnnPGMDBIBS
            ' The command is bound to transPGM so it can run on cnnPGMDBIBS while that transaction
            ' is open.
            Command.Transaction = transPGM
            Command.CommandText = "SELECT MAX(LFDNR) FROM GLBESCHEINIGUNG WHERE IDENT = ?"
            Command.CommandType = CommandType.Text
            Command.Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT

            result = iBSInt(Command.ExecuteScalar) + 1

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            ' A failed query yields 0 after the error has been reported.
            result = 0
        Finally
            ' The command is disposed in Finally, so this also happens when the query throws.
            If Command IsNot Nothing Then Command.Dispose()
        End Try

        Return result
    End Function

    '@@@CompCode
    Private Function NextFS_UST1TG_LFDNR() As Integer
        Dim Command As OdbcCommand = Nothing
        Dim result As Integer

        Try
            Command = New OdbcCommand
            Command.Connection = cnnPGMDBIBS
            Command.Transaction = transPGM
            ' Same as NextSB_LFDNR, but it takes the maximum from GLFREISTELLUNG. The FS and
            ' UST1TG records therefore draw running numbers from one shared sequence per IDENT.
            Command.CommandText = "SELECT MAX(LFDNR) FROM GLFREISTELLUNG WHERE IDENT = ?"
            Command.CommandType = CommandType.Text
            Command.Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT

            result = iBSInt(Command.ExecuteScalar) + 1

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            result = 0
        Finally
            If Command IsNot Nothing Then Command.Dispose()
        End Try

        Return result
    End Function

    '@@@CompCode
    Private Function PruefungenSB() As Boolean
        ' Each check stops at the first failure: it shows a message, focuses the offending control
        ' and returns False. True means every check passed.
        Try

            If ucboSB_ART.Value Is Nothing Then
                MessageBox.Show("Bitte geben Sie die Art an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ucboSB_ART.Focus()
                Return False
            End If

            ' The two dates must be both given or both empty. Only "von" filled fails the next
            ' check, and only "bis" filled fails this one.
            If udteSB_GUELTIG_VON.Value Is Nothing AndAlso udteSB_GUELTIG_BIS.Value IsNot Nothing Then
                MessageBox.Show("Bitte geben Sie 'gültig von' an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                udteSB_GUELTIG_VON.Focus()
                Return False
            End If
            If udteSB_GUELTIG_BIS.Value Is Nothing AndAlso udteSB_GUELTIG_VON.Value IsNot Nothing Then
                MessageBox.Show("Bitte geben Sie 'gültig bis' an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                udteSB_GUELTIG_BIS.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Return False
        End Try
    End Function

    '@@@CompCode
    Private Function PruefungenFS() As Boolean
        ' Unlike SB, both validity dates are required here.
        Try
            If uosFS_ART.Value Is Nothing Then
                MessageBox.Show("Bitte geben Sie die Art an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uosFS_ART.Focus()
                Return False
            End If

            If udteFS_GUELTIG_VON.Value Is Nothing Then
                MessageBox.Show("Bitte geben Sie 'gültig von' an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                udteFS_GUELTIG_VON.Focus()
                Return False
            End If

            If udteFS_GUELTIG_BIS.Value Is Nothing Then
                MessageBox.Show("Bitte geben Sie 'gültig bis' an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                udteFS_GUELTIG_BIS.Focus()
                Return False
            End If

            ' Type "J" must have no company (value 0). Type "N" needs a company value above 0. For
            ' example, "N" with company 0 fails, and "J" with company 7 fails. Other types skip
            ' both checks.
            If iBSStr(uosFS_ART.Value) = "J" AndAlso iBSInt(ucboFS_FIRMA.Value) <> 0 Then
                MessageBox.Show("Bitte bei 'Freistellung' keine Firma angeben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uosFS_ART.Focus()
                Return False
            End If
            If iBSStr(uosFS_ART.Value) = "N" AndAlso iBSInt(ucboFS_FIRMA.Value) <= 0 Then
                MessageBox.Show("Bitte bei 'keine Freistellung' eine Firma angeben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uosFS_ART.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Return False
        End Try
    End Function

    '@@@CompCode
    Private Function PruefungenUST1TG() As Boolean
        ' Only the two validity dates are required. No type or company is checked for UST1TG.
        Try
            If udteUST1TG_GUELTIG_VON.Value Is Nothing Then
                MessageBox.Show("Bitte geben Sie 'gültig von' an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                udteUST1TG_GUELTIG_VON.Focus()
                Return False
            End If

            If udteUST1TG_GUELTIG_BIS.Value Is Nothing Then
                MessageBox.Show("Bitte geben Sie 'gültig bis' an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                udteUST1TG_GUELTIG_BIS.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Return False
        End Try
    End Function

End Class
