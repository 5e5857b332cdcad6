' Copies records from an export into the tables KASTL, KASEKT, KASFOR and KASGEW, one record per
' call. Each L_IMPORT_* method takes one record string _x and reads its fields by item name
' through GL.UFModule.GetItemID. Where the table has a company column, a record whose FIRMA equals
' FIRMA_Q is moved to FIRMA_Z. When CB_DEL is checked, the row with the same key is deleted on
' cnnPGMKAIBS, and then a new row is written through the table's DataTable and data adapter. The
' methods share dtPROTO and drPROTO for failure messages, and each table has an _OK and a _NO
' counter.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.IO.Directory
Imports System.IO.DirectoryInfo
Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '--- Import von Positionen ---'

    Private Sub L_IMPORT_KASTL(_x As String)
        ' Imports one KASTL record. A failed adapter update is logged in dtPROTO and counted in
        ' KASTL_NO. Any exception outside that inner step goes to GL.Fehlermeldung and leaves both
        ' counters unchanged.
        Try
            ' The company is read under the table-prefixed item name IBS_KASTL:FIRMA, while every
            ' other field is read by its bare column name.
            Dim FIRMA As Integer = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_x, "IBS_KASTL:FIRMA"))
            ' NUMMER is trimmed once here and reused by the delete, the new row and the protocol
            ' text, so all three use the same key value.
            Dim NUMMER As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "NUMMER")).Trim

            ' Company remapping: with FIRMA_Q = 1 and FIRMA_Z = 5, a record from company 1 is
            ' stored under company 5, while a record from company 2 keeps 2. This must run before
            ' the delete so that the delete targets the destination company.
            If GL.GLModule.iBSInt(FIRMA_Q.Value) = FIRMA Then
                FIRMA = GL.GLModule.iBSInt(FIRMA_Z.Value)
            End If

            ' With CB_DEL checked, the existing row with the remapped key is removed first, so the
            ' insert below replaces it. Any error from the delete is caught inside, so the insert
            ' still runs. When the box is unchecked, existing rows stay in place.
            If CB_DEL.Checked = True Then
                Using cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' ODBC placeholders are positional, so parameters must be added in the
                        ' same order as the ? markers: FIRMA, then NUMMER.
                        cmd.CommandText = "DELETE FROM KASTL WHERE FIRMA = ? AND NUMMER = ?"

                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER

                        cmd.CommandType = CommandType.Text

                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                    End Try
                End Using
            End If

            ' The row takes its schema from dtKASTL. Every column named below must exist there, or
            ' the assignment throws into the outer catch before anything is written.
            Dim NEWROW As DataRow = dtKASTL.NewRow

            NEWROW("FIRMA") = FIRMA
            ' Text fields are passed through iBSStr and trimmed before storing.
            NEWROW("KATALOG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "KATALOG")).Trim
            NEWROW("NUMMER") = NUMMER
            NEWROW("BAS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "BAS")).Trim
            NEWROW("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "BEZ")).Trim
            ' The numeric columns FAK, KOS, LEI and STD are converted with iBSDec and are not
            ' trimmed.
            NEWROW("FAK") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "FAK"))
            NEWROW("FOLGE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOLGE")).Trim
            ' The twenty FOR_ columns are copied one by one under identical item and column names.
            NEWROW("FOR_01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_01")).Trim
            NEWROW("FOR_02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_02")).Trim
            NEWROW("FOR_03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_03")).Trim
            NEWROW("FOR_04") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_04")).Trim
            NEWROW("FOR_05") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_05")).Trim
            NEWROW("FOR_06") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_06")).Trim
            NEWROW("FOR_07") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_07")).Trim
            NEWROW("FOR_08") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_08")).Trim
            NEWROW("FOR_09") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_09")).Trim
            NEWROW("FOR_10") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_10")).Trim
            NEWROW("FOR_11") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_11")).Trim
            NEWROW("FOR_12") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_12")).Trim
            NEWROW("FOR_13") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_13")).Trim
            NEWROW("FOR_14") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_14")).Trim
            NEWROW("FOR_15") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_15")).Trim
            NEWROW("FOR_16") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_16")).Trim
            NEWROW("FOR_17") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_17")).Trim
            NEWROW("FOR_18") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_18")).Trim
            NEWROW("FOR_19") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_19")).Trim
            NEWROW("FOR_20") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FOR_20")).Trim
            NEWROW("GRUPPE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "GRUPPE")).Trim
            NEWROW("KOS") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "KOS"))
            NEWROW("LANG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "LANG")).Trim
            NEWROW("LEI") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "LEI"))
            NEWROW("ME") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "ME")).Trim
            NEWROW("RAF") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "RAF")).Trim
            NEWROW("RAL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "RAL")).Trim
            NEWROW("STD") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "STD"))
            NEWROW("U_VERSION") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "U_VERSION")).Trim
            NEWROW("VAR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR")).Trim

            ' The row is first added to the in-memory table. daKASTL.Update then sends every
            ' pending change of dtKASTL to the database.
            dtKASTL.Rows.Add(NEWROW)
            Try
                daKASTL.Update(dtKASTL)

                ' Counts only rows the adapter wrote without an exception.
                KASTL_OK += 1

            Catch ex As Exception
                ' The failed row is removed from dtKASTL. Otherwise it would stay pending, and
                ' every later Update on this table would try to send it again and fail.
                dtKASTL.Rows.Remove(NEWROW)
                ' drPROTO is a shared field that is overwritten for each new protocol entry.
                drPROTO = dtPROTO.NewRow

                drPROTO("TEXT") = "Die Stammteilleistung mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"

                dtPROTO.Rows.Add(drPROTO)

                KASTL_NO += 1
            End Try
        Catch ex As Exception
            ' The current stack trace and the exception are handed to GL.Fehlermeldung, and the
            ' method returns with no counter changed.
            Dim ST As StackTrace = New StackTrace()

            Dim FEM As New GL.Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Imports one KASEKT record, whose key is FIRMA, NUMMER and EKT. It follows the same steps as
    ''' the KASTL import: remap the company, optionally delete, insert, then count the result in
    ''' KASEKT_OK or KASEKT_NO.
    ''' </summary>
    Private Sub L_IMPORT_KASEKT(_x As String)
        Try
            Dim FIRMA As Integer = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_x, "IBS_KASEKT:FIRMA"))
            Dim NUMMER As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "NUMMER")).Trim
            ' EKT is the third key part. It is read as an integer and used unchanged in the
            ' delete, the new row and the protocol text.
            Dim EKT As Integer = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_x, "EKT"))

            ' Same remapping as in the KASTL import: only FIRMA_Q is moved to FIRMA_Z, and any
            ' other company passes through.
            If GL.GLModule.iBSInt(FIRMA_Q.Value) = FIRMA Then
                FIRMA = GL.GLModule.iBSInt(FIRMA_Z.Value)
            End If

            If CB_DEL.Checked = True Then
                Using cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' Three positional markers, so the parameters below go in the order FIRMA,
                        ' NUMMER, EKT.
                        cmd.CommandText = "DELETE FROM KASEKT WHERE FIRMA = ? AND NUMMER = ? AND EKT = ?"

                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER
                        cmd.Parameters.Add("EKT", Odbc.OdbcType.Int).Value = EKT

                        cmd.CommandType = CommandType.Text

                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                    End Try
                End Using
            End If

            Dim NEWROW As DataRow = dtKASEKT.NewRow

            NEWROW("FIRMA") = FIRMA
            NEWROW("KATALOG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "KATALOG")).Trim
            NEWROW("NUMMER") = NUMMER
            NEWROW("EKT") = EKT
            NEWROW("ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "ART")).Trim
            NEWROW("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "BEZ")).Trim
            ' FAK, KOF, KOS, LEI and STD are decimal columns. The remaining fields are trimmed
            ' strings.
            NEWROW("FAK") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "FAK"))
            NEWROW("FORMEL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "FORMEL")).Trim
            NEWROW("KA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "KA")).Trim
            NEWROW("KOF") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "KOF"))
            NEWROW("KOS") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "KOS"))
            NEWROW("LEI") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "LEI"))
            NEWROW("ME") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "ME")).Trim
            NEWROW("RAF") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "RAF")).Trim
            NEWROW("RAL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "RAL")).Trim
            NEWROW("STAMM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "STAMM")).Trim
            NEWROW("STD") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "STD"))
            NEWROW("U_VERSION") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "U_VERSION")).Trim

            ' daKASEKT.Update sends every pending change in dtKASEKT, not just this row.
            dtKASEKT.Rows.Add(NEWROW)
            Try
                daKASEKT.Update(dtKASEKT)

                KASEKT_OK += 1

            Catch ex As Exception
                ' The failed row is removed so that the next record's update does not resend it.
                dtKASEKT.Rows.Remove(NEWROW)
                drPROTO = dtPROTO.NewRow

                ' Names both key parts. NUMMER 4711 with EKT 3 is reported as '4711/3'.
                drPROTO("TEXT") = "Die Stammteilleistung [KASEKT] mit der Nummer '" & NUMMER & "/" & EKT & "' wurde nicht überschrieben!"

                dtPROTO.Rows.Add(drPROTO)

                ' Counted only when the adapter update throws. Errors raised earlier go to the
                ' outer catch without counting.
                KASEKT_NO += 1
            End Try
        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()

            Dim FEM As New GL.Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Imports one KASFOR record. The table has no company column, so no FIRMA_Q to FIRMA_Z
    ''' remapping happens, and NUMMER alone is the key for the delete and the insert.
    ''' </summary>
    Private Sub L_IMPORT_KASFOR(_x As String)
        Try
            ' The key is read under the table-prefixed name IBS_KASFOR:NUMMER and trimmed.
            Dim NUMMER As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "IBS_KASFOR:NUMMER")).Trim

            If CB_DEL.Checked = True Then
                Using cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' With CB_DEL checked, every KASFOR row with this NUMMER is removed,
                        ' whatever company or other column it has.
                        cmd.CommandText = "DELETE FROM KASFOR WHERE NUMMER = ?"

                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER

                        cmd.CommandType = CommandType.Text

                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                    End Try
                End Using
            End If

            Dim NEWROW As DataRow = dtKASFOR.NewRow

            NEWROW("NUMMER") = NUMMER
            NEWROW("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "BEZ")).Trim
            NEWROW("HFOR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "HFOR")).Trim
            NEWROW("KOMMENTAR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "KOMMENTAR")).Trim
            ' MAX01 to MAX10, MIN01 to MIN10 and VNK01 to VNK10 are decimal columns. P, VAR and
            ' VBE fields are trimmed strings.
            NEWROW("MAX01") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX01"))
            NEWROW("MAX02") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX02"))
            NEWROW("MAX03") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX03"))
            NEWROW("MAX04") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX04"))
            NEWROW("MAX05") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX05"))
            NEWROW("MAX06") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX06"))
            NEWROW("MAX07") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX07"))
            NEWROW("MAX08") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX08"))
            NEWROW("MAX09") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX09"))
            NEWROW("MAX10") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MAX10"))
            NEWROW("MIN01") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN01"))
            NEWROW("MIN02") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN02"))
            NEWROW("MIN03") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN03"))
            NEWROW("MIN04") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN04"))
            NEWROW("MIN05") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN05"))
            NEWROW("MIN06") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN06"))
            NEWROW("MIN07") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN07"))
            NEWROW("MIN08") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN08"))
            NEWROW("MIN09") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN09"))
            NEWROW("MIN10") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "MIN10"))
            NEWROW("NERG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "NERG")).Trim
            NEWROW("NFOR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "NFOR")).Trim
            NEWROW("P01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "P01")).Trim
            NEWROW("P02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "P02")).Trim
            NEWROW("P03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "P03")).Trim
            NEWROW("P04") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "P04")).Trim
            NEWROW("P05") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "P05")).Trim
            NEWROW("U_VERSION") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "U_VERSION")).Trim
            NEWROW("VAR01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR01")).Trim
            NEWROW("VAR02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR02")).Trim
            NEWROW("VAR03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR03")).Trim
            NEWROW("VAR04") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR04")).Trim
            NEWROW("VAR05") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR05")).Trim
            NEWROW("VAR06") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR06")).Trim
            NEWROW("VAR07") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR07")).Trim
            NEWROW("VAR08") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR08")).Trim
            NEWROW("VAR09") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR09")).Trim
            NEWROW("VAR10") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VAR10")).Trim
            NEWROW("VBE01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE01")).Trim
            NEWROW("VBE02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE02")).Trim
            NEWROW("VBE03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE03")).Trim
            NEWROW("VBE04") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE04")).Trim
            NEWROW("VBE05") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE05")).Trim
            NEWROW("VBE06") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE06")).Trim
            NEWROW("VBE07") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE07")).Trim
            NEWROW("VBE08") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE08")).Trim
            NEWROW("VBE09") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE09")).Trim
            NEWROW("VBE10") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "VBE10")).Trim
            NEWROW("VNK01") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK01"))
            NEWROW("VNK02") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK02"))
            NEWROW("VNK03") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK03"))
            NEWROW("VNK04") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK04"))
            NEWROW("VNK05") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK05"))
            NEWROW("VNK06") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK06"))
            NEWROW("VNK07") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK07"))
            NEWROW("VNK08") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK08"))
            NEWROW("VNK09") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK09"))
            NEWROW("VNK10") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "VNK10"))

            ' daKASFOR.Update sends every pending change in dtKASFOR.
            dtKASFOR.Rows.Add(NEWROW)
            Try
                daKASFOR.Update(dtKASFOR)

                KASFOR_OK += 1

            Catch ex As Exception
                ' Removing the failed row keeps dtKASFOR free of pending rows for the next record.
                dtKASFOR.Rows.Remove(NEWROW)
                drPROTO = dtPROTO.NewRow

                drPROTO("TEXT") = "Der Formelbaustein [KASFOR] mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"

                dtPROTO.Rows.Add(drPROTO)

                KASFOR_NO += 1
            End Try
        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()

            Dim FEM As New GL.Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Imports one KASGEW record, whose key is FIRMA, TYP and NUMMER. TYP also selects the protocol
    ''' message written when the adapter update fails.
    ''' </summary>
    Private Sub L_IMPORT_KASGEW(_x As String)
        Try
            Dim FIRMA As Integer = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_x, "IBS_KASGEW:FIRMA"))
            ' TYP is trimmed so that it compares exactly with the one-letter codes in the protocol
            ' branch.
            Dim TYP As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "TYP")).Trim
            Dim NUMMER As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "NUMMER")).Trim

            ' Same remapping as in the other imports, done before the delete and the insert.
            If GL.GLModule.iBSInt(FIRMA_Q.Value) = FIRMA Then
                FIRMA = GL.GLModule.iBSInt(FIRMA_Z.Value)
            End If

            If CB_DEL.Checked = True Then
                Using cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' Positional markers, so the parameters go in the order FIRMA, TYP,
                        ' NUMMER.
                        cmd.CommandText = "DELETE FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"

                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                        cmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = TYP
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER

                        cmd.CommandType = CommandType.Text

                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                    End Try
                End Using
            End If

            Dim NEWROW As DataRow = dtKASGEW.NewRow

            NEWROW("FIRMA") = FIRMA
            NEWROW("TYP") = TYP
            NEWROW("NUMMER") = NUMMER
            NEWROW("BEZ1") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "BEZ1")).Trim
            NEWROW("BEZ2") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "BEZ2")).Trim
            ' SUB01 to SUB10 are decimal columns. BEZ1, BEZ2 and TEXT are trimmed strings.
            NEWROW("SUB01") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB01"))
            NEWROW("SUB02") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB02"))
            NEWROW("SUB03") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB03"))
            NEWROW("SUB04") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB04"))
            NEWROW("SUB05") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB05"))
            NEWROW("SUB06") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB06"))
            NEWROW("SUB07") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB07"))
            NEWROW("SUB08") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB08"))
            NEWROW("SUB09") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB09"))
            NEWROW("SUB10") = GL.GLModule.iBSDec(GL.UFModule.GetItemID(_x, "SUB10"))
            NEWROW("TEXT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "TEXT")).Trim
            NEWROW("U_VERSION") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_x, "U_VERSION")).Trim

            dtKASGEW.Rows.Add(NEWROW)
            Try
                ' daKASGEW.Update sends every pending change in dtKASGEW.
                daKASGEW.Update(dtKASGEW)

                KASGEW_OK += 1

            Catch ex As Exception
                ' The failed row is removed so that later updates on dtKASGEW do not resend it.
                dtKASGEW.Rows.Remove(NEWROW)
                drPROTO = dtPROTO.NewRow

                ' W, P, G, L and S each pick their own message. For any other TYP, no TEXT is set,
                ' but the protocol row is still added and KASGEW_NO is still incremented.
                If TYP = "W" Then
                    drPROTO("TEXT") = "Die Warengruppe mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"
                ElseIf TYP = "P" Then
                    drPROTO("TEXT") = "Das Gewerk mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"
                ElseIf TYP = "G" Then
                    drPROTO("TEXT") = "Die Gerätegruppe mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"
                ElseIf TYP = "L" Then
                    drPROTO("TEXT") = "Die Lohngruppe mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"
                ElseIf TYP = "S" Then
                    drPROTO("TEXT") = "Die Stammteilleistungsgruppe mit der Nummer '" & NUMMER & "' wurde nicht überschrieben!"
                End If

                dtPROTO.Rows.Add(drPROTO)

                KASGEW_NO += 1
            End Try
        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()

            Dim FEM As New GL.Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
    End Sub

End Class
