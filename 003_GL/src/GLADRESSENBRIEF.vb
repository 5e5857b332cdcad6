' Lets a user pick addresses and contact persons from one combined selection grid, print them as a
' mail merge letter or as address labels through combit reporting templates, and maintain the
' stored RTF letter texts used for the merge. Load opens the ODBC connection, then InitPGM builds
' the selection table, fills it through LadeAuswahl and loads the text list. The search box
' narrows the grid through a row filter on the combined XALLES column. Every print run rebuilds
' LLdsDRUCK, clears it and fills it from the checked grid rows before handing it to preview, PDF
' output or, on a right click, the designer. The text tab reads one stored text per activated row
' into the RTF control, and saving or deleting writes it back through the shared adapter
' daGLRTFTEXT. KeineEvents stays True until Load has finished, so handlers that check it ignore
' events raised during setup.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports iBS
Imports System.Data.Odbc
Imports combit.Reporting
Imports System.ComponentModel


Partial Public Class GLADRESSENBRIEF
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Enum LLFkt
        none = 0
        print = 1
        design = 2
    End Enum

    ''' <summary>
    ''' The one ODBC connection that every query in the form uses. Load opens it before InitPGM
    ''' runs, and FormClosing closes it only when Load has completed.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Guard flag that is True from construction until the Finally of Load. While it is True, the
    ''' RTF control's TextChanged handler and the text tab's sample-field setup do nothing.
    ''' FormClosing also checks it and skips the program-end callback and the connection close when
    ''' Load never finished.
    ''' </summary>
    Private KeineEvents As Boolean = True

    '***************************************************
    'Auswahl Adressen
    '***************************************************
    Dim dtAuswahl As New DataTable
    ''' <summary>
    ''' View over dtAuswahl that the selection grid is bound to. Suchen sets its RowFilter, so rows
    ''' hidden by the search are not in ugAuswahl.Rows, and printing skips them even when they are
    ''' checked.
    ''' </summary>
    Dim dvAuswahl As DataView

    '***************************************************
    'Serientexte
    '***************************************************
    Dim dtGLRTFTEXT As New DataTable
    ''' <summary>
    ''' Adapter shared by InitPGM, LeseGLRTFTEXT, save and delete. InitPGM generates its insert,
    ''' update and delete commands once, and LeseGLRTFTEXT later swaps its SelectCommand for a query
    ''' on a single text.
    ''' </summary>
    Dim daGLRTFTEXT As New OdbcDataAdapter
    ''' <summary>
    ''' Draws a checkbox in the header of the XAW column; its HeaderCheckBoxClicked event is handled
    ''' below to set every visible row at once.
    ''' </summary>
    Private WithEvents ugAuswahl_CheckBoxOnHeader_CreationFilter As New clsCheckBoxOnHeader_CreationFilter

    Private LLFunktion As LLFkt
    ''' <summary>
    ''' Report name written into the header table's FORMULAR field; after a template is chosen it
    ''' holds that template's file name.
    ''' </summary>
    Private LL_LSTName As String = "GLADRESSENBRIEF"
    Private PfadLLVorlage As String

    ''' <summary>
    ''' Print data set. Mache_LLdsDRUCK or Mache_LLdsDRUCK_Aufkleber replaces it with a fresh
    ''' instance before each run, so letter tables and label tables never mix.
    ''' </summary>
    Private LLdsDRUCK As DataSet = New DataSet
    Private AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
    ''' <summary>
    ''' Set by the MouseDown handlers of the two print buttons. True (right click) opens the
    ''' designer instead of printing and skips the template dialog.
    ''' </summary>
    Private LLDesignerAufrufen As Boolean = False

    ''' <summary>
    ''' Timestamp of the current print run, taken in InitDrucken or InitDrucken_Aufkleber and used
    ''' for the date and time fields of the header row.
    ''' </summary>
    Private AktDatumZeit As Date = Nothing

    ''' <summary>
    ''' F2 clicks the first context menu item of the active control whose name begins with
    ''' TSMIAUSWAHL, compared in upper case so the name's casing does not matter. F1 opens help for
    ''' this form's name, and F7 and Escape go through btnEnde so they follow the same
    ''' cancel-or-close logic as its click. Any other key, or F2 without such an item, falls through
    ''' to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Windows.Forms.Keys.F2 Then
            If Me.ActiveControl.ContextMenuStrip IsNot Nothing Then
                For I As Integer = 0 To Me.ActiveControl.ContextMenuStrip.Items.Count - 1
                    ' Mid takes the first 11 characters, which is exactly the length of
                    ' TSMIAUSWAHL; the loop returns after the first match, so only one item is
                    ' clicked.
                    If Mid(Me.ActiveControl.ContextMenuStrip.Items(I).Name.ToUpper, 1, 11) = "TSMIAUSWAHL" Then
                        Me.ActiveControl.ContextMenuStrip.Items(I).PerformClick()
                        Return True
                    End If
                Next
            End If
        ElseIf keyData = Windows.Forms.Keys.F1 Then
            Dim dllGlobal As New telleRioGlobal()
            dllGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Windows.Forms.Keys.F7 OrElse keyData = Windows.Forms.Keys.Escape Then
            Me.btnEnde.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Windows.Forms.Keys.Enter Then
            ' Enter is turned into a Tab, moving focus to the next control, only when the
            ' message's LParam has exactly this value; every other Enter is processed normally.
            If CInt(msg.LParam) = 18612225 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Builds the empty schema of dtAuswahl, fills it, binds the grid, and loads the text list
    ''' together with its update commands. On any exception it passes the error to Fehlermeldung and
    ''' returns False, which makes Load close the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim ocmd As OdbcCommand = Nothing

        Try

            '*********************************
            'Leeren Datatable zusammenbauen
            '*********************************

            'XAW Spalte Current
            dtAuswahl.Columns.Add("XAW", GetType(Boolean))
            ' Rows filled from the database bring no XAW value, so this default makes every loaded
            ' row start as unchecked False rather than null; the iBSBool checks in the print loops
            ' read this column.
            dtAuswahl.Columns("XAW").DefaultValue = False
            ' Only the columns declared here have fixed types. PF, PLZ_PF and ORT_PF, which
            ' LadeAuswahl also selects, are added by the adapter's Fill under its default
            ' missing-schema handling, which is why label printing can read those cells.
            dtAuswahl.Columns.Add("XART", GetType(String))
            dtAuswahl.Columns.Add("IDENT", GetType(Int64))
            dtAuswahl.Columns.Add("LFDNR", GetType(Int32))
            dtAuswahl.Columns.Add("ANREDE", GetType(String))
            dtAuswahl.Columns.Add("BRIEFANREDE", GetType(String))
            dtAuswahl.Columns.Add("VNAME", GetType(String))
            dtAuswahl.Columns.Add("NAME1", GetType(String))
            dtAuswahl.Columns.Add("NAME2", GetType(String))
            dtAuswahl.Columns.Add("STR", GetType(String))
            dtAuswahl.Columns.Add("LKZ", GetType(String))
            dtAuswahl.Columns.Add("PLZ_STR", GetType(String))
            dtAuswahl.Columns.Add("ORT", GetType(String))
            dtAuswahl.Columns.Add("STATUS", GetType(String))
            '***************************************************************
            dtAuswahl.Columns.Add("XANZAHL_DEB", GetType(Int32))
            dtAuswahl.Columns.Add("XANZAHL_KRED", GetType(Int32))
            '***************************************************************
            dtAuswahl.Columns.Add("XALLES", GetType(String))

            '*********************************
            'Dataview zusammenbauen, 
            'Datatable mit Daten laden
            'Grid auf DTView binden
            '*********************************
            dvAuswahl = New DataView(dtAuswahl)
            ' The table is filled before it becomes the grid's data source. When binding triggers
            ' InitializeLayout of ugAuswahl, all columns including XAW are therefore present for
            ' captions, widths and the header checkbox.
            LadeAuswahl()
            ugAuswahl.DataSource = dvAuswahl

            '*********************************
            'Command Object definieren
            '*********************************
            ocmd = New OdbcCommand
            ocmd.Connection = cnnPGMDBIBS

            ocmd.Parameters.Clear()
            ' Texts are keyed by PROGRAMM, the form name in upper case, so each program keeps its
            ' own set of letter texts.
            ocmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ?"
            ocmd.CommandType = CommandType.Text
            ocmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = Me.Name.ToUpper

            daGLRTFTEXT.SelectCommand = ocmd
            ' First load of the text list into dtGLRTFTEXT; Load later reloads it through
            ' Lade_ugTexte for the grid binding.
            daGLRTFTEXT.Fill(dtGLRTFTEXT)

            '********************************************
            'Update Kommandos für Odbc Adapter erzeugen
            'Hier werden die Update Flags immer neu gesetzt
            '**********************************************
            Dim ocb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLRTFTEXT)
            ' The command builder derives insert, update and delete statements on GLRTFTEXT from
            ' the current SelectCommand, and True names their parameters after the columns. The
            ' commands stay on the adapter, so later Update calls in save and delete use them even
            ' after LeseGLRTFTEXT replaces the SelectCommand.
            daGLRTFTEXT.InsertCommand = ocb.GetInsertCommand(True)
            daGLRTFTEXT.UpdateCommand = ocb.GetUpdateCommand(True)
            daGLRTFTEXT.DeleteCommand = ocb.GetDeleteCommand(True)

            Return True

        Catch ex As Exception
            ' The method returns False after the report, so Load closes the form instead of
            ' working with a half-built selection.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Refills dtAuswahl from two queries: first addresses from GLADRES, tagged XART AD with no
    ''' LFDNR, then contact persons from GLADAP, tagged AP with their LFDNR. Both queries alias
    ''' their columns to the dtAuswahl names, so the two result sets land in one uniform table.
    ''' Columns a query does not select, such as VNAME, NAME2 or BRIEFANREDE for AP rows, stay null.
    ''' </summary>
    Private Sub LadeAuswahl()
        Dim ocmd As OdbcCommand = Nothing
        'Zwei Abfragen in den Auswahl-DataTable
        Dim odbcDtAdapter1 As OdbcDataAdapter = Nothing
        Dim odbcDtAdapter2 As OdbcDataAdapter = Nothing

        ' Each row gets XANZAHL_DEB and XANZAHL_KRED: the number of FIPERS accounts of the current
        ' firm that point to the address with KTOA D or DA, respectively K or KA. For example, an
        ' address used by two debtor accounts and no creditor account shows 2 and 0. XALLES is
        ' produced by selConcat from the listed columns and is the only column Suchen filters on.
        Try
            'Funktion für das Zusammensetzen der Verkettung nach DB-Typ
            Dim strSQL1 As String = "SELECT 'AD' AS XART, IDENT, RTRIM(ANREDE) AS ANREDE, RTRIM(BRIEFANREDE) AS BRIEFANREDE, " & _
                                     "RTRIM(VNAME) AS VNAME, RTRIM(NAME1) AS NAME1, RTRIM(NAME2) AS NAME2, " & _
                "RTRIM(STR) AS STR, RTRIM(LKZ) AS LKZ, RTRIM(PLZ_STR) AS PLZ_STR, RTRIM(ORT) AS ORT, " & _
                 "RTRIM(PF) AS PF, RTRIM(PLZ_PF) AS PLZ_PF, RTRIM(ORT_PF) AS ORT_PF, RTRIM(STATUS) AS STATUS, " & _
                                     "(SELECT COUNT(*) FROM FIPERS WHERE FIPERS.FIRMA = ? AND FIPERS.IDENT_ADRESSE = GLADRES.IDENT AND FIPERS.KTOA IN ('D', 'DA')) AS XANZAHL_DEB, " & _
                                     "(SELECT COUNT(*) FROM FIPERS WHERE FIPERS.FIRMA = ? AND FIPERS.IDENT_ADRESSE = GLADRES.IDENT AND FIPERS.KTOA IN ('K', 'KA')) AS XANZAHL_KRED, " & _
                selConcat(New String() {"IDENT", " VNAME", " NAME1", " NAME2", "  STR", " LKZ", " PLZ_STR", " ORT"}, "XALLES") & _
                " FROM GLADRES"

            ' Rows are cleared before both fills, so a repeated call replaces the selection
            ' instead of appending duplicates.
            dtAuswahl.Rows.Clear()

            '*********************************
            'GLADRES LADEN
            '*********************************

            '*********************************
            'Command Object definieren
            '*********************************
            ocmd = New OdbcCommand
            ocmd.Connection = cnnPGMDBIBS

            ocmd.CommandText = strSQL1
            ocmd.CommandType = CommandType.Text

            ' ODBC binds ? placeholders by position, not by name. These two values must therefore
            ' be added in the order of the two subqueries: debtor count first, creditor count
            ' second. Both carry the same firm number.
            ocmd.Parameters.Add("FIRMA_DEB", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            ocmd.Parameters.Add("FIRMA_KRED", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma



            ' The adapter uses the command as its SelectCommand. The command is disposed right
            ' after its fill, and the variable is reused for the second query.
            odbcDtAdapter1 = New OdbcDataAdapter(ocmd)

            'Daten in den Datatable einfüllen
            odbcDtAdapter1.Fill(dtAuswahl)

            'Command-Objekt freigeben
            ocmd.Dispose()


            '*********************************
            'GLADAP LADEN
            '*********************************

            'Strukur:

            'XAW/XART/IDENT/LFDNR/ANREDE/BRIEFANREDE/NAME1/STR/LKZ/PLZ_STR/ORT/PF/PLZ_PF/ORT_PF/STATUS/XANZAHL_DEB/XANZAHL_KRED/XALLES

            Dim strSQL2 As String = "SELECT 'AP' AS XART, IDENT, LFDNR, RTRIM(ANREDE) AS ANREDE, " & _
                     "RTRIM(NAME) AS NAME1, RTRIM(STRASSE) AS STR, " & _
                     "RTRIM(LKZ) AS LKZ, RTRIM(PLZ) AS PLZ_STR, " & _
                     "RTRIM(ORT) AS ORT, " & _
                     "(SELECT RTRIM(STATUS) FROM GLADRES WHERE GLADRES.IDENT = GLADAP.IDENT) AS STATUS,  " & _
                     "(SELECT COUNT(*) FROM FIPERS WHERE FIPERS.FIRMA = ? AND FIPERS.IDENT_ADRESSE = GLADAP.IDENT AND FIPERS.KTOA IN ('D', 'DA')) AS XANZAHL_DEB, " & _
                     "(SELECT COUNT(*) FROM FIPERS WHERE FIPERS.FIRMA = ? AND FIPERS.IDENT_ADRESSE = GLADAP.IDENT AND FIPERS.KTOA IN ('K', 'KA')) AS XANZAHL_KRED, " & _
                     selConcat(New String() {"IDENT", " NAME", "  STRASSE", " LKZ", " PLZ", " ORT"}, "XALLES") & _
                     " FROM GLADAP WHERE GLADAP.IDENT IN (SELECT IDENT FROM GLADRES)"

            '*********************************
            'Command Object definieren
            '*********************************
            ocmd = New OdbcCommand
            ocmd.Connection = cnnPGMDBIBS

            ' The query takes only contact persons whose IDENT exists in GLADRES and reads STATUS
            ' from the owning address. A contact person therefore shows, and can be filtered by,
            ' its address's status.
            ocmd.CommandText = strSQL2
            ocmd.CommandType = CommandType.Text

            ' Same positional binding as in the address query: the debtor subquery comes before
            ' the creditor subquery.
            ocmd.Parameters.Add("FIRMA_DEB", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            ocmd.Parameters.Add("FIRMA_KRED", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

            odbcDtAdapter2 = New OdbcDataAdapter(ocmd)

            'Daten in den Datatable einfüllen
            odbcDtAdapter2.Fill(dtAuswahl)

        Catch ex As Exception
            ' A failure in either query is passed to Fehlermeldung, and the table keeps whatever
            ' rows were loaded before it; if only the second query fails, the address rows stay.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If odbcDtAdapter1 IsNot Nothing Then
                odbcDtAdapter1.Dispose()
            End If
            If odbcDtAdapter2 IsNot Nothing Then
                odbcDtAdapter2.Dispose()
            End If
            ' By this point ocmd holds only the second command, because the first one was disposed
            ' right after its fill.
            If ocmd IsNot Nothing Then
                ocmd.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Builds the drop-down list for the LKZ column from the parameter LAND, whose DATEN text
    ''' GetErstesItem splits into pairs of country code and country name. Returns an empty list when
    ''' the parameter row is missing, and Nothing on an exception.
    ''' </summary>
    Private Function LadeVL_LKZ() As ValueList

        Dim Land_DV As DataTable = New DataTable
        Dim lkz As String = ""
        Dim landBez As String = ""

        Try
            '#Region " Dropdrown Land: PARAM LAND"

            '*********************************
            'Valuelist Land zusammenbauen
            '*********************************
            Dim VLLand As Infragistics.Win.ValueList = New Infragistics.Win.ValueList()

            '*********************************
            'Valuelist mit Daten laden
            '*********************************

            'Parameter Table: Parameter LAND
            Dim drGLPARAM As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "LAND", "#")

            If drGLPARAM IsNot Nothing Then

                Dim parameter As String = drGLPARAM("DATEN").ToString

                ' The loop ends only when GetErstesItem has left parameter blank, so each call has
                ' to take one item out of it. Pairs with an empty code or an empty name are
                ' skipped.
                While parameter.Trim <> ""
                    Call GetErstesItem(parameter, lkz, landBez)
                    If lkz.TrimEnd <> "" AndAlso landBez.TrimEnd <> "" Then
                        ' The code is stored as the value and the name as the display text. The
                        ' grid therefore shows the name, and the letter and label printing read it
                        ' through the cell's Text as Laenderkennzeichen_lang.
                        VLLand.ValueListItems.Add(lkz.TrimEnd, landBez.TrimEnd)
                    End If
                End While

            End If

            '#End Region


            Return VLLand

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' Builds the drop-down list for STATUS in two passes. First it adds the named statuses from
    ''' parameter ADR_STATUS. Then it adds every distinct STATUS found in GLADRES that has no entry
    ''' yet, labelled by its own letter.
    ''' </summary>
    Private Function LadeVL_STATUS() As ValueList

        Dim odCmd As OdbcCommand = Nothing
        Dim odbcDaGLADRES As OdbcDataAdapter = Nothing
        Dim dsGLADRES As DataTable = New DataTable
        Dim lkz As String = ""
        Dim statusBez As String = ""

        Try
            '#Region " Dropdrown Status: GLADRES.STATUS anhand der vorhandenen Werte füllen"

            '************************************************************************************
            'Valuelist füllen mit Daten anhand der vorhandenen Status-Werte in GLADRES benutzen 
            '************************************************************************************
            Dim VLStatus As Infragistics.Win.ValueList = New Infragistics.Win.ValueList()

            'Parameter Table: Param_2 Status 8 ADR_STATUS
            Dim drGLPARAM As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ADR_STATUS", "*")

            If drGLPARAM IsNot Nothing Then

                Dim parameter As String = drGLPARAM("DATEN").ToString

                While parameter.Trim <> ""
                    Call GetErstesItem(parameter, lkz, statusBez)
                    ' Only codes that compare as strings between A and Z are taken from the
                    ' parameter; any other item is dropped even when it has a description.
                    If lkz.Trim >= "A" And lkz.Trim <= "Z" Then
                        If statusBez.Trim <> "" Then
                            VLStatus.ValueListItems.Add(lkz.Trim, statusBez.TrimEnd)
                        End If
                    End If
                End While
            End If


            'Command-Objekt zusammenbauen
            '********************************
            odCmd = New OdbcCommand

            'Command an Connection binden
            '****************************
            odCmd.Connection = cnnPGMDBIBS

            'Command füllen
            '****************************
            odCmd.CommandText = "SELECT DISTINCT STATUS FROM GLADRES"
            odCmd.CommandType = CommandType.Text
            odbcDaGLADRES = New ODBC.OdbcDataAdapter(odCmd)

            ' The distinct query runs over all addresses, so a status in use gets an entry even
            ' when the parameter does not name it.
            odbcDaGLADRES.Fill(dsGLADRES)

            For Each dr1 As DataRow In dsGLADRES.Rows

                ' FindByDataValue stops a second entry for a status the parameter already named;
                ' only unknown values get a generated label.
                If VLStatus.FindByDataValue(iBSStr(dr1("STATUS")).TrimEnd) Is Nothing Then

                    ' Generated labels split on the letter: a status up to M is shown as active, a
                    ' status from N on as inactive. For example, an unnamed status C becomes C
                    ' (aktiv) and P becomes P (inaktiv). A value that sorts after M but before N,
                    ' such as MA, matches neither branch and gets no entry.
                    If iBSStr(dr1("STATUS")).TrimEnd <= "M" Then
                        VLStatus.ValueListItems.Add(iBSStr(dr1("STATUS")).TrimEnd, iBSStr(dr1("STATUS")).TrimEnd & " (aktiv)")

                    ElseIf iBSStr(dr1("STATUS")).TrimEnd >= "N" Then
                        VLStatus.ValueListItems.Add(iBSStr(dr1("STATUS")).TrimEnd, iBSStr(dr1("STATUS")).TrimEnd & " (inaktiv)")
                    End If
                End If
            Next

            '#End Region


            Return VLStatus

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Return Nothing
        Finally
            ' The temporary table, adapter and command are disposed here whether or not the query
            ' succeeded.
            dsGLADRES.Dispose()
            If odbcDaGLADRES IsNot Nothing Then
                odbcDaGLADRES.Dispose()
            End If
            If odCmd IsNot Nothing Then
                odCmd.Dispose()
            End If
        End Try


    End Function

    ''' <summary>
    ''' Turns the search box text into a RowFilter on dvAuswahl: every word must occur somewhere in
    ''' XALLES, in any order. Empty or blank text leaves the filter empty, which shows all rows.
    ''' </summary>
    Private Sub Suchen()

        Dim rowFilter As String = ""

        Try

            Dim suchtext As String = txtSuchtext.Text.Trim

            If suchtext <> "" Then

                'Ersetzen von Doppelleerzeichen
                Do
                    ' Collapsing runs of spaces to a single space keeps Split from producing empty
                    ' words, each of which would only add a condition that matches everything.
                    suchtext = Replace(suchtext, "  ", " ")
                Loop Until InStr(suchtext, "  ") = 0


                Dim words As String() = suchtext.Split(" ".ToCharArray)

                ' Example: the text Berlin  Muster becomes XALLES like '%Berlin%' and XALLES like
                ' '%Muster%', so only rows that contain both words stay visible.
                For I As Integer = 0 To words.Length - 1
                    If I = 0 Then
                        rowFilter = "XALLES" & " like '%" & EscapeLikeWert(words(I)) & "%'"
                    Else
                        rowFilter = rowFilter & " and " & "XALLES" & " like '%" & EscapeLikeWert(words(I)) & "%'"
                    End If
                Next I

            End If


        Catch ex As Exception
            ' The filter is applied in Finally, so even after an error the grid gets whatever
            ' filter had been built, at least the empty one.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally

            '******************************
            'Daten auf Grid ziehen
            '******************************
            dvAuswahl.RowFilter = rowFilter

        End Try

    End Sub

    ''' <summary>
    ''' Escapes one search word for a DataView LIKE pattern. The characters [, ], * and % are
    ''' wrapped in brackets so they match literally, and a single quote is doubled so it cannot end
    ''' the string literal. For example, 50% becomes 50[%] and O'Neil becomes O''Neil.
    ''' </summary>
    Private Function EscapeLikeWert(ByVal wert As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In wert
            Select Case ch
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function


#Region " Drucken Events"

    ''' <summary>
    ''' Prints the mail merge letter for all checked rows. Outside designer mode the template dialog
    ''' comes first, preset to PDF when the user's setting asks for it; cancelling it ends the
    ''' method before anything is built. Mache_LLdsDRUCK must run before InitDrucken, because
    ''' InitDrucken clears the KOPF and Serie tables by name.
    ''' </summary>
    Private Sub Drucken()

        If Not LLDesignerAufrufen Then

            Dim dlgLLVORLAGE As DRLLVorlage = New DRLLVorlage
            Dim FormatAusgabe As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
            If iBSVariable.GLDLLVar.VoreinPDF Then
                FormatAusgabe = DRLLVorlage.PGMAusgabeFormat.PDF
            End If
            dlgLLVORLAGE.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, Me.Name, LlProject.List, FormatAusgabe)

            If dlgLLVORLAGE.ShowDialog() = DialogResult.OK Then
                ' The chosen template path is passed to the report run later, and its file name
                ' becomes LL_LSTName for the header's FORMULAR field.
                PfadLLVorlage = dlgLLVORLAGE.RueckLLPfad
                LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
                AusgabeFormat = dlgLLVORLAGE.RueckAusgabeFormat
                dlgLLVORLAGE.Dispose()
            Else
                dlgLLVORLAGE.Dispose()
                Exit Sub
            End If

        End If

        Mache_LLdsDRUCK()
        If InitDrucken() Then
            ' All rows of this run share connection number 1, which relation V0 uses to place
            ' every letter row under the single header row.
            DruckenSerienbrief(1)
            EndeDrucken()
        End If

    End Sub

    ''' <summary>
    ''' Prints address labels for the checked rows with the same dialog-or-designer flow as Drucken,
    ''' but with the label project type, the report name GLADRESSENAUFKLEBER and only the Aufkleber
    ''' table.
    ''' </summary>
    Private Sub Drucken_Aufkleber()

        If Not LLDesignerAufrufen Then

            Dim dlgLLVORLAGE As DRLLVorlage = New DRLLVorlage
            Dim FormatAusgabe As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
            If iBSVariable.GLDLLVar.VoreinPDF Then
                FormatAusgabe = DRLLVorlage.PGMAusgabeFormat.PDF
            End If
            dlgLLVORLAGE.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLADRESSENAUFKLEBER", LlProject.Label, FormatAusgabe)

            If dlgLLVORLAGE.ShowDialog() = DialogResult.OK Then
                PfadLLVorlage = dlgLLVORLAGE.RueckLLPfad
                LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
                AusgabeFormat = dlgLLVORLAGE.RueckAusgabeFormat
                dlgLLVORLAGE.Dispose()
            Else
                dlgLLVORLAGE.Dispose()
                Exit Sub
            End If

        End If

        Mache_LLdsDRUCK_Aufkleber()
        If InitDrucken_Aufkleber() Then

            For Zeile As Integer = 0 To ugAuswahl.Rows.Count - 1

                Dim row As UltraGridRow = ugAuswahl.Rows(Zeile)

                ' Only rows with the XAW checkbox set are printed. Rows hidden by the search
                ' filter are not in ugAuswahl.Rows, so they are skipped as well.
                If iBSBool(row.Cells("XAW").Value) Then
                    Dim dzeile As DataRow = LLdsDRUCK.Tables("Aufkleber").NewRow
                    dzeile("AdressNummer") = row.Cells("IDENT").Value.ToString
                    dzeile("Anrede") = row.Cells("ANREDE").Value.ToString.TrimEnd
                    dzeile("Briefanrede") = row.Cells("BRIEFANREDE").Value.ToString.TrimEnd
                    dzeile("Vorname") = row.Cells("VNAME").Value.ToString.TrimEnd
                    dzeile("Name_1") = row.Cells("NAME1").Value.ToString.TrimEnd
                    dzeile("Name_2") = row.Cells("NAME2").Value.ToString.TrimEnd
                    dzeile("Strasse") = row.Cells("STR").Value.ToString.TrimEnd
                    dzeile("Laenderkennzeichen_kurz") = row.Cells("LKZ").Value.ToString.TrimEnd
                    ' The Text of the LKZ cell is what the grid displays through the country value
                    ' list, so this field gets the country name, while Laenderkennzeichen_kurz
                    ' gets the stored code.
                    dzeile("Laenderkennzeichen_lang") = CStr(row.Cells("LKZ").Text).TrimEnd
                    dzeile("Postleitzahl") = row.Cells("PLZ_STR").Value.ToString.TrimEnd
                    dzeile("Ort") = row.Cells("ORT").Value.ToString.TrimEnd
                    ' The GLADAP query selects no PF, PLZ_PF or ORT_PF, so these cells are null on
                    ' contact person rows; they are read through iBSStr.
                    dzeile("Postfach") = iBSStr(row.Cells("PF").Value).TrimEnd
                    dzeile("Postfach_Postleitzahl") = iBSStr(row.Cells("PLZ_PF").Value).TrimEnd
                    dzeile("Postfach_Ort") = iBSStr(row.Cells("ORT_PF").Value).TrimEnd
                    LLdsDRUCK.Tables("Aufkleber").Rows.Add(dzeile)
                End If

            Next

            EndeDrucken_Aufkleber()

        End If

    End Sub

    ''' <summary>
    ''' Fills the print data set for one letter run. It adds one KOPF row with run, firm, user and
    ''' application data, then one Serie row per checked grid row. Each Serie row carries
    ''' ue_Verbindung, so the relation links it to that header.
    ''' </summary>
    Private Sub DruckenSerienbrief(ByVal ue_Verbindung As Integer)

        'Kopf Information
        Dim drLLDruckKopf As DataRow = LLdsDRUCK.Tables("KOPF").NewRow
        drLLDruckKopf("Verbindung") = ue_Verbindung
        drLLDruckKopf("Bezeichnung") = "Serienbrief"
        drLLDruckKopf("DatumZeit") = AktDatumZeit
        drLLDruckKopf("Firma") = iBSVariable.GLDLLVar.Firma
        ' The run time is stored once as a DateTime and again as strings in dd.MM.yyyy and HH:mm
        ' format, for templates that want ready-made text.
        drLLDruckKopf("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
        drLLDruckKopf("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
        drLLDruckKopf("Benutzer_kurz") = iBSVariable.GLDLLVar.Benutzer
        drLLDruckKopf("Anwendungs_Name") = My.Application.Info.ProductName
        drLLDruckKopf("Anwendungs_Release") = My.Application.Info.Version.ToString
        drLLDruckKopf("Anwendungs_Copyright") = My.Application.Info.Copyright
        drLLDruckKopf("Programm_Name") = Me.Name
        ' DataRow lookup by column name ignores case when no other column differs only in case, so
        ' FORMULAR here reaches the column declared as Formular.
        drLLDruckKopf("FORMULAR") = LL_LSTName
        ' The header row must be added before any Serie row, because the constraint behind
        ' relation V0 requires the parent Verbindung to exist when a child is added.
        LLdsDRUCK.Tables("KOPF").Rows.Add(drLLDruckKopf)


        For Zeile As Integer = 0 To ugAuswahl.Rows.Count - 1

            Dim row As UltraGridRow = ugAuswahl.Rows(Zeile)

            If iBSBool(row.Cells("XAW").Value) Then
                Dim dzeile As DataRow = LLdsDRUCK.Tables("Serie").NewRow
                dzeile("Verbindung") = ue_Verbindung
                dzeile("AdressNummer") = row.Cells("IDENT").Value.ToString
                dzeile("Anrede") = row.Cells("ANREDE").Value.ToString.TrimEnd
                dzeile("Briefanrede") = row.Cells("BRIEFANREDE").Value.ToString.TrimEnd
                dzeile("Vorname") = row.Cells("VNAME").Value.ToString.TrimEnd
                dzeile("Name_1") = row.Cells("NAME1").Value.ToString.TrimEnd
                dzeile("Name_2") = row.Cells("NAME2").Value.ToString.TrimEnd
                dzeile("Strasse") = row.Cells("STR").Value.ToString.TrimEnd
                dzeile("Laenderkennzeichen_kurz") = row.Cells("LKZ").Value.ToString.TrimEnd
                ' Same split as for the labels: the cell's Text gives the country name from the
                ' value list, and its Value gives the code.
                dzeile("Laenderkennzeichen_lang") = CStr(row.Cells("LKZ").Text).TrimEnd
                dzeile("Postleitzahl") = row.Cells("PLZ_STR").Value.ToString.TrimEnd
                dzeile("Ort") = row.Cells("ORT").Value.ToString.TrimEnd
                ' Brieftext is set last because ErsetzeVariable looks up each placeholder as a
                ' column of dzeile, so all address fields must already be filled. Each checked row
                ' gets its own merged copy of the text in the RTF control.
                dzeile("Brieftext") = ErsetzeVariable(LLRTFCTexte.Content, dzeile)
                LLdsDRUCK.Tables("Serie").Rows.Add(dzeile)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Replaces the placeholders in an RTF text with values from the given row. A placeholder sits
    ''' between the RTF escapes \'ab and \'bb, optionally wrapped as ToRTF$(name), and its name must
    ''' match a column of ue_drSERIE. On an exception, the text as processed so far is returned.
    ''' </summary>
    Private Function ErsetzeVariable(ByVal ue_RTF As String, ByVal ue_drSERIE As DataRow) As String


        Dim Pos1 As Integer = 1
        Dim Pos2 As Integer = 1
        Dim InsertText As String = ""

        Try

            ' These unicode escapes are removed up front, so the search below only has to handle
            ' the \'ab and \'bb forms.
            ue_RTF = ue_RTF.Replace("\u171", "")
            ue_RTF = ue_RTF.Replace("\u187", "")

            Do
                ' The search resumes at Pos1. After a replacement, the same position is scanned
                ' again for the next marker. After an unknown name, Pos1 has moved one character
                ' on, so the same marker is not found again.
                Pos1 = InStr(Pos1, ue_RTF, "\'ab")
                If Pos1 > 0 Then
                    Pos2 = InStr(Pos1, ue_RTF, "\'bb")
                    ' The length Pos2 - Pos1 - 5 drops the last character before \'bb. Example:
                    ' with \'abToRTF$(Name_1)\'bb starting at position 1, the name starts at 5 and
                    ' Pos2 is 19. Mid takes 13 characters, ToRTF$(Name_1, and removing ToRTF$(
                    ' leaves Name_1.
                    Dim Variable As String = Mid(ue_RTF, Pos1 + 4, Pos2 - 2 - Pos1 - 3).Replace("ToRTF$(", "")
                    InsertText = ""
                    ' Names that are not columns of the row stay in the text unchanged.
                    If ue_drSERIE.Table.Columns.Contains(Variable) Then
                        InsertText = ue_drSERIE(Variable).ToString
                        'MERKER:
                        'Beispiel Inschrift:
                        'ad\u8250\'abNAME__1\'bb\par
                        'Die Blank hinter der Textvariablen wird nicht mehr gesetzt, wenn unmittelbar der Korrekturchar folgt
                        If Mid(ue_RTF, Pos2 + 4, 1) = "\" AndAlso Mid(ue_RTF, Pos2 + 4, 4) <> "\par" Then
                            ' The whole span from \'ab through the end of \'bb is replaced by a
                            ' blank followed by the value. For example, the ToRTF$(Name_1)
                            ' placeholder with Name_1 = Mustermann becomes " Mustermann".
                            ue_RTF = Mid(ue_RTF, 1, Pos1 - 1) & " " + InsertText + Mid(ue_RTF, Pos2 + 4)
                        Else
                            ue_RTF = Mid(ue_RTF, 1, Pos1 - 1) & " " + InsertText + Mid(ue_RTF, Pos2 + 4)
                        End If
                    Else
                        Pos1 = Pos1 + 1
                    End If
                End If
            Loop While Pos1 > 0

            ' The loop ends as soon as InStr finds no further \'ab and returns 0.
            Return ue_RTF

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Return ue_RTF
        End Try


    End Function
    ''' <summary>
    ''' Final step of a letter run. In designer mode, the designer opens on LLdsDRUCK with KOPF as
    ''' data member and master data as variables. Otherwise the chosen template runs with master
    ''' data as fields, as PDF or as preview according to AusgabeFormat from the dialog.
    ''' </summary>
    Private Sub EndeDrucken()
        Try
            If LLDesignerAufrufen Then
                Dim dlgLLVORLAGE As DRLLVorlage = New DRLLVorlage

                dlgLLVORLAGE.DesignerAufrufen(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, Me.Name, LLdsDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsVariables)

                dlgLLVORLAGE.ShowDialog()
                dlgLLVORLAGE.Dispose()
            Else
                Dim dllLLAUFRUF As LLAufruf = New LLAufruf
                Dim AusgabeOption As LLAufruf.CLSAusgabeFormat
                ' Every format other than PDF falls back to preview.
                If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                    AusgabeOption = LLAufruf.CLSAusgabeFormat.PDF
                Else
                    AusgabeOption = LLAufruf.CLSAusgabeFormat.Vorschau
                End If
                dllLLAUFRUF.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, PfadLLVorlage, LLdsDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsFields, AusgabeOption)
            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Label counterpart of EndeDrucken. It uses the Aufkleber table and the label project type,
    ''' and passes master data as variables in both branches.
    ''' </summary>
    Private Sub EndeDrucken_Aufkleber()
        Try
            If LLDesignerAufrufen Then
                Dim dlgLLVORLAGE As DRLLVorlage = New DRLLVorlage

                dlgLLVORLAGE.DesignerAufrufen(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLADRESSENAUFKLEBER", LLdsDRUCK, "Aufkleber", LlProject.Label, LlAutoMasterMode.AsVariables)

                dlgLLVORLAGE.ShowDialog()
                dlgLLVORLAGE.Dispose()
            Else
                Dim dllLLAUFRUF As LLAufruf = New LLAufruf
                Dim AusgabeOption As LLAufruf.CLSAusgabeFormat
                If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                    AusgabeOption = LLAufruf.CLSAusgabeFormat.PDF
                Else
                    AusgabeOption = LLAufruf.CLSAusgabeFormat.Vorschau
                End If
                dllLLAUFRUF.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, PfadLLVorlage, LLdsDRUCK, "Aufkleber", LlProject.Label, LlAutoMasterMode.AsVariables, AusgabeOption)
            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the two letter tables and takes the run timestamp. It always returns True, so Drucken
    ''' always continues to the fill step. Mache_LLdsDRUCK must have run first, since the tables are
    ''' addressed by name.
    ''' </summary>
    Private Function InitDrucken() As Boolean

        LLdsDRUCK.Tables("Serie").Rows.Clear()
        LLdsDRUCK.Tables("KOPF").Rows.Clear()

        AktDatumZeit = Now

        Return True

    End Function
    ''' <summary>
    ''' Same preparation for the single label table; Mache_LLdsDRUCK_Aufkleber must have created it
    ''' first.
    ''' </summary>
    Private Function InitDrucken_Aufkleber() As Boolean

        LLdsDRUCK.Tables("Aufkleber").Rows.Clear()
        AktDatumZeit = Now

        Return True

    End Function
    ''' <summary>
    ''' Creates a new print data set, named after the form, with the KOPF header table and the Serie
    ''' detail table. The extended properties describe project type, master mode and data member for
    ''' the reporting side. Relation V0 ties Serie to KOPF through Verbindung.
    ''' </summary>
    Private Sub Mache_LLdsDRUCK()

        LLdsDRUCK = New DataSet(Me.Name & ".Druck")
        LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLADRESSENBRIEF")
        LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
        LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsFields")
        LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

        Dim dtKOPF As DataTable = New DataTable("KOPF")
        dtKOPF.Columns.Add("Bezeichnung", GetType(String))
        dtKOPF.Columns.Add("DatumZeit", GetType(DateTime))
        dtKOPF.Columns.Add("Verbindung", GetType(Integer))
        dtKOPF.Columns.Add("Firma", GetType(Decimal))
        dtKOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
        dtKOPF.Columns.Add("Datum", GetType(String))
        dtKOPF.Columns.Add("Uhrzeit", GetType(String))
        dtKOPF.Columns.Add("Benutzer_kurz", GetType(String))
        dtKOPF.Columns.Add("Benutzer", GetType(String))
        dtKOPF.Columns.Add("Anwendungs_Name", GetType(String))
        dtKOPF.Columns.Add("Anwendungs_Release", GetType(String))
        dtKOPF.Columns.Add("Anwendungs_Copyright", GetType(String))
        dtKOPF.Columns.Add("Programm_Name", GetType(String))
        dtKOPF.Columns.Add("Formular", GetType(String))
        LLdsDRUCK.Tables.Add(dtKOPF)


        Dim dtSerie As DataTable = New DataTable("Serie")
        dtSerie.Columns.Add("Verbindung", GetType(Integer))
        dtSerie.Columns.Add("AdressNummer", GetType(String))
        dtSerie.Columns.Add("Anrede", GetType(String))
        dtSerie.Columns.Add("Briefanrede", GetType(String))
        dtSerie.Columns.Add("Vorname", GetType(String))
        dtSerie.Columns.Add("Name_1", GetType(String))
        dtSerie.Columns.Add("Name_2", GetType(String))
        dtSerie.Columns.Add("Strasse", GetType(String))
        dtSerie.Columns.Add("Laenderkennzeichen_kurz", GetType(String))
        dtSerie.Columns.Add("Laenderkennzeichen_lang", GetType(String))
        dtSerie.Columns.Add("Postleitzahl", GetType(String))
        dtSerie.Columns.Add("Ort", GetType(String))
        dtSerie.Columns.Add("Brieftext", GetType(String))

        LLdsDRUCK.Tables.Add(dtSerie)
        ' Adding this relation also creates constraints. Each Verbindung value may appear only
        ' once in KOPF, and a Serie row can only be added once its Verbindung exists in KOPF.
        LLdsDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtSerie.Columns("Verbindung")))

    End Sub
    ''' <summary>
    ''' Creates a new label print data set with the single Aufkleber table and no relation; its
    ''' properties name Label as project type and Aufkleber as data member.
    ''' </summary>
    Private Sub Mache_LLdsDRUCK_Aufkleber()

        LLdsDRUCK = New DataSet(Me.Name & ".Druck")
        LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLADRESSENBRIEF")
        LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "Label")
        LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsFields")
        LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "Aufkleber")

        Dim dtLABEL_brief As DataTable = New DataTable("Aufkleber")
        dtLABEL_brief.Columns.Add("AdressNummer", GetType(String))
        dtLABEL_brief.Columns.Add("Anrede", GetType(String))
        dtLABEL_brief.Columns.Add("Briefanrede", GetType(String))
        dtLABEL_brief.Columns.Add("Vorname", GetType(String))
        dtLABEL_brief.Columns.Add("Name_1", GetType(String))
        dtLABEL_brief.Columns.Add("Name_2", GetType(String))
        dtLABEL_brief.Columns.Add("Strasse", GetType(String))
        dtLABEL_brief.Columns.Add("Laenderkennzeichen_kurz", GetType(String))
        dtLABEL_brief.Columns.Add("Laenderkennzeichen_lang", GetType(String))
        dtLABEL_brief.Columns.Add("Postleitzahl", GetType(String))
        dtLABEL_brief.Columns.Add("Ort", GetType(String))
        dtLABEL_brief.Columns.Add("Postfach", GetType(String))
        dtLABEL_brief.Columns.Add("Postfach_Postleitzahl", GetType(String))
        dtLABEL_brief.Columns.Add("Postfach_Ort", GetType(String))
        LLdsDRUCK.Tables.Add(dtLABEL_brief)

    End Sub
#End Region


    ''' <summary>
    ''' Positions the form when it is started non-modally from the menu program, opens the
    ''' connection, then runs InitPGM and loads the text list. If InitPGM fails, the form closes
    ''' itself. The Finally clears KeineEvents whatever happened, so guarded event handlers become
    ''' active from this point on.
    ''' </summary>
    Private Sub GLAdressenBrief_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Vorbereitung MDI
            If Me.Modal = True Then

            ElseIf iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
            '***********************


            'Buttontext für Tips anlegen
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnAusgabe, "F8")


            '*********************************
            'Datenbankverbindung aufbauen
            '*********************************
            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' The connection must be open before InitPGM, whose queries and adapter fills all run
            ' on it.
            cnnPGMDBIBS.Open()


            '*********************************
            'Tab Appearance Settings zuweisen
            '*********************************
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque


            If Not InitPGM() Then
                Me.Close()
                ' A modal form is left for its caller to dispose; a non-modal one disposes itself
                ' here.
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If

            ' 0 selects no row, so the text list is only loaded and bound.
            Call Lade_ugTexte(0)

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            KeineEvents = False
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Releases the two reporting controls on every close. If Load never completed, KeineEvents is
    ''' still True and the method stops there, without the program-end callback and without closing
    ''' the connection.
    ''' </summary>
    Private Sub GLAdressenBrief_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            LLRTFCTexte.Dispose()
            LL_RtfTexte.Dispose()

            If KeineEvents = True Then
                Exit Sub
            End If

            ' myPGMEnde is invoked with the form name only for non-modal forms and only when it is
            ' assigned.
            If Me.Modal = False AndAlso myPGMEnde IsNot Nothing Then myPGMEnde.Invoke(Me.Name)

            cnnPGMDBIBS.Close()

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub
    Private Sub GLAdressenBrief_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Me.WindowState = FormWindowState.Minimized Then
                ' A minimized form is hidden rather than left minimized.
                Me.Hide()
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try


    End Sub

    ''' <summary>
    ''' While the caption reads Abbruch, there are unsaved text edits. The first click only resets
    ''' the caption and re-enables the text list, keeping the edited content in the editor; a
    ''' further click closes and disposes the form.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        Try
            'Abbruchbehandlung
            If btnEnde.Text = "Abbruch" Then
                Me.btnEnde.Text = "Ende"
                ugTexte.Enabled = True
                Exit Sub
            End If

            Me.Close()
            Me.Dispose()

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    Private Sub tsmiMaskeBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub
    Private Sub tsmiFZHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFZHilfe.Click
        ' Sends F1 so the request takes the same path as the key, ending in the help call of
        ' ProcessDialogKey.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

#Region " Text-Event-Procedures"

    Private Sub txtSuchtext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuchtext.TextChanged
        Try
            ' Every keystroke in the search box re-applies the filter to the selection grid.
            Suchen()

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

#End Region

#Region " Grid-Methoden"

    ''' <summary>
    ''' Applies the shared look and selection behaviour to a grid: single row selection by clicking,
    ''' multi-column sorting by header click, empty rows drawn to fill the area, and a filter image
    ''' in the row selector header. RowSelectors is assigned twice, and the later value True is the
    ''' one in effect.
    ''' </summary>
    Private Sub init_Grids(ByRef grid As Infragistics.Win.UltraWinGrid.UltraGrid)

        Try
            'Sicherheitsabfrage vor Update
            grid.RowUpdateCancelAction = Infragistics.Win.UltraWinGrid.RowUpdateCancelAction.RetainDataAndActivation

            '*********************************
            'Text für Gridname hinzufügen
            '*********************************
            grid.DisplayLayout.Grid.Text = ""

            '*********************************
            'Layoutsteuerung für das Grid festlegen
            '*********************************

            grid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            grid.DisplayLayout.UseFixedHeaders = False
            grid.DisplayLayout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None

            grid.DisplayLayout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            grid.DisplayLayout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            grid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            '**********************************************************************************
            'Sobald Empty Rows definiert sind, wird die Scrollbar automatisch angezeigt
            '**********************************************************************************
            grid.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
            grid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

            '*********************************
            'Rowselector im Grid ausblenden
            '*********************************
            grid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            grid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            grid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
            grid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            '*********************************
            'Cellclick auf ein Klick stellen anzeigen
            '*********************************
            grid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            '*********************************
            'Sortieren nach Header
            '*********************************
            grid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            '*********************************
            grid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            'Darstellung als Filtersymbol in RowselectorHeader
            grid.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            grid.DisplayLayout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            '*********************************
            'Bandinfo
            '*********************************
            Dim bandInfo As UltraGridBand = grid.DisplayLayout.Bands(0)

            '*********************************
            'Override für Band setzen
            '*********************************
            Dim bandOverride As UltraGridOverride = bandInfo.Override


        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

#End Region

#Region " Checkbox auf Header-Events "
    ''' <summary>
    ''' Handles a click on the header checkbox of a Boolean column. Every row that is not filtered
    ''' out gets the new state: True when the box is checked, False for any other state. Rows hidden
    ''' by a grid column filter keep their value.
    ''' </summary>
    Private Sub ugAuswahl_CheckBoxOnHeader_CreationFilter_HeaderCheckBoxClicked(ByVal sender As Object, ByVal e As clsCheckBoxOnHeader_CreationFilter.clsHeaderCheckBoxEventArgs) Handles ugAuswahl_CheckBoxOnHeader_CreationFilter.HeaderCheckBoxClicked

        Try
            'Setzt die Checkbox auf dem Header der Spalte gemäß dem Tag Attribut des Headers (Header.Tag ist vom Typ System.Windows.Forms.CheckState)
            If e.Header.Column.DataType Is GetType(Boolean) Then


                Dim rowenumerator As RowEnumerator = e.Rows.GetEnumerator()

                Do While rowenumerator.MoveNext

                    Dim aktGridRow As UltraGridRow = rowenumerator.Current()

                    If aktGridRow.IsFilteredOut Then

                    Else
                        aktGridRow.Cells(e.Header.Column.Index).Value = e.CheckState.Equals(CheckState.Checked)
                        ' Update writes the cell value to the bound DataView row at once, so the
                        ' print loops see the change without leaving the grid.
                        aktGridRow.Update()

                        ugAuswahl.PerformAction(UltraGridAction.ExitEditMode)
                    End If

                Loop

            End If



        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

#End Region

#Region " UgAuswahl"

    ''' <summary>
    ''' A click on any cell other than the checkbox toggles that row's XAW and moves activation to
    ''' the XAW cell, so clicking anywhere on a row selects or deselects it. A click on XAW itself
    ''' is left to the checkbox editor.
    ''' </summary>
    Private Sub ugAuswahl_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAuswahl.AfterCellActivate

        Try
            With ugAuswahl
                If .ActiveCell IsNot Nothing Then

                    If iBSStr(.ActiveCell.Column.Key).ToUpper <> "XAW" Then
                        .ActiveRow.Cells("XAW").Activated = True
                        If iBSBool(.ActiveRow.Cells("XAW").Value) = False Then
                            .ActiveRow.Cells("XAW").Value = True
                        Else
                            .ActiveRow.Cells("XAW").Value = False
                        End If
                        ' Leaving edit mode commits the toggled value to the row.
                        .PerformAction(UltraGridAction.ExitEditMode)
                    End If

                End If


            End With

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up the selection grid when it is bound. It applies the shared settings from init_Grids,
    ''' turns off auto-fit, adds the header checkbox on XAW, sets the sorting, and configures each
    ''' column's caption and width. Every column starts read-only and row-selecting, and XAW is the
    ''' only editable one. Columns not listed, such as ANREDE, BRIEFANREDE, XALLES and the PF
    ''' columns, are hidden but still used by search and printing.
    ''' </summary>
    Private Sub ugAuswahl_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAuswahl.InitializeLayout

        Dim columnEnumerator As ColumnEnumerator

        Try

            init_Grids(ugAuswahl)
            ' This overrides the ExtendLastColumn fit that init_Grids has just set, so the fixed
            ' widths below are used as given.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

            'Setzen die Spalten die CheckBox bekommen
            Dim spaltenNamen As New ArrayList
            spaltenNamen.Add("XAW")
            ' The list passed here tells the creation filter which columns get a header checkbox;
            ' only XAW does.
            ugAuswahl_CheckBoxOnHeader_CreationFilter.Einstellungen(spaltenNamen)

            ugAuswahl.CreationFilter = ugAuswahl_CheckBoxOnHeader_CreationFilter

            '*********************************
            'Sortieren nach dieser Spalte
            '*********************************
            ugAuswahl.DisplayLayout.Bands(0).SortedColumns.Add("IDENT", False)
            ' Sorting by IDENT and then LFDNR keeps an address and its contact persons next to
            ' each other.
            ugAuswahl.DisplayLayout.Bands(0).SortedColumns.Add("LFDNR", False)
            ' While scrolling, the tip shows the IDENT of the row at the top.
            ugAuswahl.DisplayLayout.Bands(0).ScrollTipField = "IDENT"

            columnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()

            While columnEnumerator.MoveNext()
                Dim enumeratedColumn As UltraGridColumn = columnEnumerator.Current

                '*********************************
                'Spalten ohne Eingabe
                '*********************************
                enumeratedColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                '*********************************
                'Spalten per Click aktivieren
                '*********************************
                enumeratedColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                'allow filtering for this column
                enumeratedColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True  'ANPASSEN 04.01.2006
                'Positionieren nicht zulassen
                enumeratedColumn.TabStop = False

                '*********************************
                'Einstellungen spaltenbezogen festlegen
                '*********************************
                Select Case enumeratedColumn.Key.ToLower
                    Case "xaw"
                        enumeratedColumn.Header.Caption = ""
                        enumeratedColumn.Width = 25
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        'Setzen wir die Spalte XAW auf Führungsspalte für die Auswahl
                        enumeratedColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        enumeratedColumn.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                        ' The header's Tag holds the checkbox state that the creation filter
                        ' draws; starting Unchecked matches the False default of every row.
                        enumeratedColumn.Header.Tag = CheckState.Unchecked
                        enumeratedColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                    Case "xart"
                        enumeratedColumn.Header.Caption = "AD/AP"
                        enumeratedColumn.Width = 50
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Adresse oder Ansprechpartner"
                    Case "ident"
                        enumeratedColumn.Header.Caption = "Adr.Nr."
                        enumeratedColumn.Width = 60
                        enumeratedColumn.Format = "0"
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Adress-Nr."
                    Case "lfdnr"
                        enumeratedColumn.Header.Caption = "lfd.Nr."
                        enumeratedColumn.Width = 60
                        enumeratedColumn.Format = "0"
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "lfd.Nr."
                    Case "vname"
                        enumeratedColumn.Header.Caption = "Vorname"
                        enumeratedColumn.Width = 180
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Vorname"
                    Case "name1"
                        enumeratedColumn.Header.Caption = "Name1"
                        enumeratedColumn.Width = 180
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Name1"
                    Case "name2"
                        enumeratedColumn.Header.Caption = "Name2"
                        enumeratedColumn.Width = 150
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Name2"
                    Case "str"
                        enumeratedColumn.Header.Caption = "Straße"
                        enumeratedColumn.Width = 180
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Straße"
                    Case "lkz"
                        enumeratedColumn.Header.Caption = "Land"
                        enumeratedColumn.Width = 50
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Land"
                        ' The value list makes the cell show the country name for the stored code,
                        ' and that display text is what printing reads as Laenderkennzeichen_lang.
                        enumeratedColumn.ValueList = LadeVL_LKZ()
                    Case "plz_str"
                        enumeratedColumn.Header.Caption = "PLZ"
                        enumeratedColumn.Width = 70
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.TabStop = False
                    Case "ort"
                        enumeratedColumn.Header.Caption = "Ort"
                        enumeratedColumn.Width = 180
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Ort"
                    Case "status"
                        enumeratedColumn.Header.Caption = "Status"
                        enumeratedColumn.Width = 100
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        enumeratedColumn.Header.ToolTipText = "Status"
                        ' The status list is built when the layout is initialized, so it reflects
                        ' the statuses present in GLADRES at that moment.
                        enumeratedColumn.ValueList = LadeVL_STATUS()
                    Case "xanzahl_deb"
                        enumeratedColumn.Header.Caption = "#Debitoren"
                        enumeratedColumn.Width = 80
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        enumeratedColumn.Header.ToolTipText = "Anzahl Debitoren mit dieser Adresse"
                    Case "xanzahl_kred"
                        enumeratedColumn.Header.Caption = "#Kreditoren"
                        enumeratedColumn.Width = 80
                        enumeratedColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        enumeratedColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        enumeratedColumn.Header.ToolTipText = "Anzahl Kreditoren mit dieser Adresse"
                    Case Else
                        ' Hidden columns stay in the data and in ugAuswahl.Rows, so printing can
                        ' still read cells such as BRIEFANREDE and PF.
                        enumeratedColumn.Hidden = True

                End Select

            End While


            ' Sets the visible order of the shown columns; VNAME is placed after ORT rather than
            ' before the names.
            Dim ipos As Integer = 0
            e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("XART").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("NAME2").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("STR").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("LKZ").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("PLZ_STR").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("VNAME").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("XANZAHL_DEB").Header.VisiblePosition = ipos
            ipos = ipos + 1
            e.Layout.Bands(0).Columns("XANZAHL_KRED").Header.VisiblePosition = ipos
            ipos = ipos + 1


        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    Private Sub ugAuswahl_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAuswahl.AfterRowActivate

        Try
            If Not ugAuswahl.ActiveRow Is Nothing Then
                ' Selecting the row on activation keeps the highlight on the active row, since row
                ' selection is single.
                ugAuswahl.ActiveRow.Selected = True
            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' The row selector header button of this grid does not open the column chooser. A
    ''' Loesche_alle_Filter object is created for the grid, and the chooser is always cancelled,
    ''' including when that constructor throws.
    ''' </summary>
    Private Sub ugAuswahl_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles ugAuswahl.BeforeColumnChooserDisplayed
        Try

            Dim loescheAlleFilter As New Loesche_alle_Filter(ugAuswahl)
            e.Cancel = True

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            e.Cancel = True
        End Try

    End Sub

#End Region

#Region " UTCP Control"

    ''' <summary>
    ''' Switching tabs clears the search box, and its TextChanged then resets the selection filter.
    ''' The AUSWAHL tab disables new, delete and save. The TEXTE tab enables new and delete and,
    ''' once Load is done, registers sample values in LL_RtfTexte under the same field names as the
    ''' Serie table, which are the names ErsetzeVariable looks up.
    ''' </summary>
    Private Sub utcPGM_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles utcPGM.ActiveTabChanged

        Try
            'Suchtext zurückstellen
            txtSuchtext.Text = ""

            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "AUSWAHL"
                    btnEnde.Text = "Ende"
                    tsmiMaskeNeuerSatz.Enabled = False
                    tsbNeu.Enabled = False
                    btnNeu.Enabled = False
                    tsmiMaskeLoeschen.Enabled = False
                    tsbLoeschen.Enabled = False
                    tsmiMaskeSpeichern.Enabled = False
                    tsbSpeichern.Enabled = False

                Case "TEXTE"
                    tsmiMaskeNeuerSatz.Enabled = True
                    tsbNeu.Enabled = True
                    btnNeu.Enabled = True
                    tsmiMaskeLoeschen.Enabled = True
                    tsbLoeschen.Enabled = True

                    ' While Load is still running, the sample fields are not registered.
                    If KeineEvents Then Exit Sub

                    '*****BEISPIELDATEN*****

                    LL_RtfTexte.Fields.Add("AdressNummer", "1")
                    LL_RtfTexte.Fields.Add("Anrede", "Herr")
                    LL_RtfTexte.Fields.Add("Briefanrede", "Sehr geehrter Herr")
                    LL_RtfTexte.Fields.Add("Vorname", "Hans")
                    LL_RtfTexte.Fields.Add("Name_1", "Mustermann")
                    LL_RtfTexte.Fields.Add("Name_2", "")
                    LL_RtfTexte.Fields.Add("Strasse", "Musterstr. 1")
                    LL_RtfTexte.Fields.Add("Laenderkennzeichen_kurz", "D")
                    LL_RtfTexte.Fields.Add("Laenderkennzeichen_lang", "Deutschland")
                    LL_RtfTexte.Fields.Add("Postleitzahl", "10000")
                    LL_RtfTexte.Fields.Add("Ort", "Berlin")

            End Select

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

#End Region

#Region " ugTexte"

    ''' <summary>
    ''' Reloads all texts of this program into dtGLRTFTEXT, binds ugTexte to it and, for LFDNR above
    ''' 0, activates the row with that number. Activating the row fires AfterRowActivate, which
    ''' reads the row's RTF text into the editor.
    ''' </summary>
    Private Sub Lade_ugTexte(ByVal LFDNR As Decimal)

        Dim ocmd As OdbcCommand = Nothing
        Dim odbcDtAdapter As OdbcDataAdapter = Nothing

        Try
            ' dtGLRTFTEXT may be the one-row table left by LeseGLRTFTEXT; clearing it and
            ' refilling it with all texts turns it back into the full list.
            dtGLRTFTEXT.Rows.Clear()

            '*********************************
            'GLRTFTEXT LADEN
            '*********************************

            '*********************************
            'Command Object definieren
            '*********************************
            ocmd = New OdbcCommand
            ocmd.Connection = cnnPGMDBIBS

            ocmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ?"
            ocmd.CommandType = CommandType.Text

            ocmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = Me.Name.ToUpper

            odbcDtAdapter = New OdbcDataAdapter(ocmd)

            'Daten in den Datatable einfüllen
            odbcDtAdapter.Fill(dtGLRTFTEXT)
            ' Binding resets the grid to the reloaded rows and runs ugTexte_InitializeLayout for
            ' its layout.
            ugTexte.DataSource = dtGLRTFTEXT

            ' With 0, or with a number that is not in the list, no row is activated here.
            If LFDNR > 0 Then
                'Datensatz anspringen
                For Each ugRow As UltraGridRow In ugTexte.Rows
                    If iBSDec(ugRow.Cells("LFDNR").Value) = LFDNR Then
                        ugRow.Activate()
                        Exit For
                    End If
                Next

            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If odbcDtAdapter IsNot Nothing Then
                odbcDtAdapter.Dispose()
            End If
            If ocmd IsNot Nothing Then
                ocmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the editor text under the name in the active row's BEZ cell. On the template add row,
    ''' it creates a new GLRTFTEXT row with the next LFDNR. On any other row, it updates the single
    ''' row that LeseGLRTFTEXT left in dtGLRTFTEXT. Afterwards the list is reloaded and the saved
    ''' text is activated again.
    ''' </summary>
    Private Sub btnTextSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextSpeichern.Click

        Try
            If ugTexte.ActiveRow Is Nothing Then
                Exit Sub
            End If

            Dim ugr As UltraGridRow = ugTexte.ActiveRow

            Dim LFDNR As Decimal = 0

            ' Both a name and a text are required; a missing name puts the cursor into the BEZ
            ' cell for input.
            If iBSStr(ugr.Cells("BEZ").Text) = "" Then
                MessageBox.Show("Bitte Bezeichnung eingeben !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ugr.Cells("BEZ").Activated = True
                ugTexte.PerformAction(UltraGridAction.EnterEditMode)
                Exit Sub
            ElseIf Me.LLRTFCTexte.Content = "" Then
                MessageBox.Show("Bitte Text eingeben !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim drnew As DataRow

            If ugr.IsAddRow Then
                ' The new DataRow is built in dtGLRTFTEXT instead of committing the grid's
                ' template row, so the key and audit columns are all set before the insert command
                ' runs.
                drnew = dtGLRTFTEXT.NewRow
                drnew("PROGRAMM") = Me.Name.ToUpper
                ' The number comes from the database rather than the loaded rows, so it follows
                ' the highest stored LFDNR for this program.
                drnew("LFDNR") = NextGLRTFTEXT_LFDNR()
                LFDNR = iBSInt(drnew("LFDNR"))
                drnew("BEZ") = ugr.Cells("BEZ").Text
                drnew("RTFTEXT") = Me.LLRTFCTexte.Content
                drnew("DAT_ANL") = ZeitMarke()
                drnew("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                drnew("DAT_AEND") = ZeitMarke()
                drnew("USER_AEND") = iBSVariable.GLDLLVar.Benutzer

                dtGLRTFTEXT.Rows.Add(drnew)
                ' Update sends each changed row of dtGLRTFTEXT through the generated commands,
                ' here the added row through the insert command.
                daGLRTFTEXT.Update(dtGLRTFTEXT)

            Else
                ' Rows(0) is the text that LeseGLRTFTEXT read for the active row, because that
                ' method replaces dtGLRTFTEXT with a table holding only that row.
                drnew = dtGLRTFTEXT.Rows(0)

                LFDNR = iBSDec(ugr.Cells("LFDNR").Value)

                drnew("BEZ") = ugr.Cells("BEZ").Text
                drnew("RTFTEXT") = Me.LLRTFCTexte.Content
                drnew("DAT_AEND") = ZeitMarke()
                drnew("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                ' Only the modified row is written, through the generated update command.
                daGLRTFTEXT.Update(dtGLRTFTEXT)

            End If

            ' Reloading activates the saved text again by its number, which reads it back into the
            ' editor.
            Lade_ugTexte(LFDNR)

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the next free number for this program's texts as MAX(LFDNR) + 1; for example, 5 when
    ''' the highest stored number is 4. If the query fails, it passes the error to Fehlermeldung and
    ''' returns 1.
    ''' </summary>
    Private Function NextGLRTFTEXT_LFDNR() As Integer

        Dim ocmdLFDNR As OdbcCommand = Nothing
        Dim returnvalue As Integer


        Try
            ocmdLFDNR = New OdbcCommand
            ocmdLFDNR.Connection = cnnPGMDBIBS

            ocmdLFDNR.CommandText = "SELECT MAX(LFDNR) FROM GLRTFTEXT WHERE PROGRAMM = ?"
            ocmdLFDNR.CommandType = CommandType.Text
            ocmdLFDNR.Parameters.Clear()
            ocmdLFDNR.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = Me.Name.ToUpper

            'Nächste lfd.Nr ausgeben
            returnvalue = iBSInt(ocmdLFDNR.ExecuteScalar) + 1
            Return returnvalue

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Return 1

        Finally
            'Command-Objekt freigeben
            If ocmdLFDNR IsNot Nothing Then
                ocmdLFDNR.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Reads the text of the active ugTexte row into the RTF control and returns whether it was
    ''' found. It replaces both the adapter's SelectCommand and dtGLRTFTEXT, so afterwards
    ''' dtGLRTFTEXT holds at most this one row, which save and delete use as Rows(0). With no active
    ''' row, nothing changes and False is returned; when no row matches, the editor is emptied.
    ''' </summary>
    Private Function LeseGLRTFTEXT() As Boolean

        Dim ocmd As OdbcCommand = Nothing

        Try
            If ugTexte.ActiveRow Is Nothing Then
                Return False
            End If

            ocmd = New OdbcCommand
            ocmd.Connection = cnnPGMDBIBS

            ocmd.Parameters.Clear()
            ocmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ?   AND LFDNR = ?"                           'ANPASSEN 04.01.2006
            ocmd.CommandType = CommandType.Text
            ocmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = Me.Name.ToUpper
            ' The two values bind in the order of the ? placeholders: program name first, then
            ' number.
            ocmd.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = iBSInt(ugTexte.ActiveRow.Cells("LFDNR").Value)

            daGLRTFTEXT.SelectCommand = ocmd
            dtGLRTFTEXT = New DataTable

            '*********************************
            'Abfrage durchführen
            '*********************************
            If iBSInt(daGLRTFTEXT.Fill(dtGLRTFTEXT)) > 0 Then

                ' Only the first returned row is used; the program name and number select a single
                ' text.
                LLRTFCTexte.Content = iBSStr(dtGLRTFTEXT.Rows(0)("RTFTEXT"))

                Return True

            Else

                LLRTFCTexte.Content = ""

                Return False

            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        Finally
            'Command-Objekt freigeben
            If ocmd IsNot Nothing Then
                ocmd.Dispose()
            End If
        End Try

    End Function

    Private Sub ugTexte_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugTexte.AfterRowActivate

        Try

            ' Each row activation in the text list loads that row's text into the editor.
            LeseGLRTFTEXT()


        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    Private Sub ugTexte_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles ugTexte.BeforeColumnChooserDisplayed
        Try
            ' Same handling of the row selector header button as in the selection grid: the
            ' chooser never opens.
            Dim loescheAlleFilter As New Loesche_alle_Filter(ugTexte)
            e.Cancel = True

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            e.Cancel = True
        End Try
    End Sub

    Private Sub ugTexte_CellChange(sender As Object, e As CellEventArgs) Handles ugTexte.CellChange
        Try
            ' Typing in BEZ marks the text as changed: the end button turns into Abbruch, and the
            ' save commands are enabled.
            If e.Cell.Column.Key.ToUpper = "BEZ" Then
                btnEnde.Text = "Abbruch"
                tsmiMaskeSpeichern.Enabled = True
                tsbSpeichern.Enabled = True
                btnTextSpeichern.Enabled = True

            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the text list so that only BEZ is visible and editable, sorted by BEZ, with an add
    ''' row at the bottom for new texts. All other GLRTFTEXT columns are hidden, but save still
    ''' reads LFDNR from them.
    ''' </summary>
    Private Sub ugTexte_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugTexte.InitializeLayout
        Try

            Dim colenum As ColumnEnumerator
            Dim Pos As Integer

            Dim loband As UltraGridBand = e.Layout.Bands(0)
            Dim loov As UltraGridOverride = loband.Override
            '******************************************************

            'Sortierung in das Grid aufnehmen
            e.Layout.Bands(0).SortedColumns.Add("BEZ", False)

            colenum = e.Layout.Bands(0).Columns.GetEnumerator()
            While colenum.MoveNext()
                Dim MyCol As UltraGridColumn = colenum.Current

                MyCol.CellActivation = Activation.NoEdit
                MyCol.CellClickAction = CellClickAction.EditAndSelectText

                MyCol.Header.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None

                'allow filtering for this column
                MyCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True  'ANPASSEN 04.01.2006

                Select Case MyCol.Key.ToLower
                    Case "bez"
                        MyCol.Header.Caption = "Bezeichnung"
                        MyCol.Width = 130
                        MyCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        MyCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        MyCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        'Klick auf die Zeile startet die Bearbeitung im Editfeld.
                        MyCol.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                        MyCol.TabStop = True
                        MyCol.Header.ToolTipText = "Bezeichnung"
                    Case Else
                        MyCol.Hidden = True
                End Select
            End While

            ' Edits are pushed to the bound row when a cell changes or the grid loses focus.
            ugTexte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
            'Sicherheitsabfrage vor Update
            ugTexte.RowUpdateCancelAction = Infragistics.Win.UltraWinGrid.RowUpdateCancelAction.RetainDataAndActivation

            '*********************************
            'Text für Gridname hinzufügen
            '*********************************
            ugTexte.Text = "Vorhandene Texte"

            '*********************************
            'Kontextmenü zum Ausblenden von Spaltenanzeige via Checklist zulassen
            '*********************************
            ugTexte.DisplayLayout.ColumnChooserEnabled = Infragistics.Win.DefaultableBoolean.True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.UseFixedHeaders = True
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Default

            'Eingabezeile farblich hinterlegen
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
            ' The template row at the bottom is the add row that tsbNeu activates and that the
            ' save and delete handlers recognise through IsAddRow.
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.TemplateOnBottom
            e.Layout.Override.TemplateAddRowAppearance.BackColor = System.Drawing.Color.Gainsboro

            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            '**********************************************************************************
            'Sobald Empty Rows definiert sind, wird die Scrollbar automatisch angezeigt
            '**********************************************************************************
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

            'Rowselector im Grid einblenden
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

            'Darstellung als Filtersymbol in RowselectorHeader
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            '************************************************************************
            'Sequenz (Spalten-Reihenfolge des Grid) festlegen
            '************************************************************************
            Pos = 0
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Pos
            Pos += 1

        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Starts a new text: the grid gets focus, the template add row becomes active, and its BEZ
    ''' cell goes into edit mode for the name.
    ''' </summary>
    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        Try
            '***************************************************************************
            'Einfügen einer neuen, leeren Zeile in das Grid ohne Focuswechel
            '***************************************************************************
            ugTexte.Select()

            ugTexte.Rows.TemplateAddRow.Activated = True
            ugTexte.ActiveRow.Cells("BEZ").Activate()

            ugTexte.PerformAction(UltraGridAction.EnterEditMode)

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub
    Private Sub tsmiMaskeNeuerSatz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        Call tsbNeu.PerformClick()
    End Sub
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        tsbNeu.PerformClick()
    End Sub
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
    End Sub

#Region "LL-Designer"

    Private Sub LLRTFCTexte_TextChanged(sender As Object, e As EventArgs) Handles LLRTFCTexte.TextChanged
        Try
            ' Any change of the editor content after Load locks the text list and turns the end
            ' button into Abbruch, so the user cannot move to another text while editing. The
            ' Abbruch branch of btnEnde unlocks the list again.
            If KeineEvents Then Exit Sub
            ugTexte.Enabled = False
            btnEnde.Text = "Abbruch"
            btnTextSpeichern.Enabled = True
        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub
#End Region

#Region " Loeschen Datensatz"

    ''' <summary>
    ''' Deletes the active text after confirmation; nothing happens on the template add row. The row
    ''' removed is Rows(0) of dtGLRTFTEXT, which is the text LeseGLRTFTEXT loaded for the active
    ''' row. Afterwards the list is reloaded with the row above the deleted one activated.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click

        Try

            If ugTexte.ActiveRow Is Nothing Then
                Exit Sub
            End If

            Dim HoldActiveRow As UltraGridRow = ugTexte.ActiveRow


            If HoldActiveRow.IsAddRow Then

            Else

                If MessageBox.Show("Wollen Sie den aktuellen Satz wirklich löschen ? ", " Achtung !", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    dtGLRTFTEXT.Rows(0).Delete()
                    daGLRTFTEXT.Update(dtGLRTFTEXT)

                    '*********************************
                    'Daten auf Grid ziehen
                    '*********************************
                    Dim LFDNR As Decimal = 0
                    Try
                        ' For the first row, Index - 1 is -1 and the lookup throws. The empty
                        ' Catch leaves LFDNR at 0, so the reloaded list activates no row.
                        LFDNR = iBSDec(ugTexte.Rows(HoldActiveRow.Index - 1).Cells("LFDNR").Value)
                    Catch ex As Exception

                    End Try
                    Lade_ugTexte(LFDNR)
                End If

            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub

#End Region

#Region " Ausgabe auf Drucker"

    Private Sub btnAusgabe_Mousedown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnAusgabe.MouseDown
        ' A right press switches to designer mode and a left press to normal printing before the
        ' click runs; any other button leaves the flag unchanged and triggers no click.
        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
            Case MouseButtons.Left
                LLDesignerAufrufen = False
            Case Else
                Exit Sub
        End Select
        btnAusgabe.PerformClick()
    End Sub

    Private Sub btnAusgabe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAusgabe.Click
        Try
            ' The wait cursor is reset in Finally, also when printing fails.
            Cursor = Cursors.WaitCursor
            Drucken()
        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region " Ausgabe auf Aufkleber"

    Private Sub btnAufkleber_Click(sender As Object, e As EventArgs) Handles btnAufkleber.Click
        Try
            Cursor = Cursors.WaitCursor
            Drucken_Aufkleber()
        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnAufkleber_MouseDown(sender As Object, e As MouseEventArgs) Handles btnAufkleber.MouseDown
        ' Same flag handling for the label button: right opens the label designer, left prints.
        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
            Case MouseButtons.Left
                LLDesignerAufrufen = False
            Case Else
                Exit Sub
        End Select
        btnAufkleber.PerformClick()
    End Sub

#End Region

#Region " Markieren aus Adressverwaltung"

    ''' <summary>
    ''' Checks in the selection grid the addresses shown in an open address management form, found
    ''' by the name GLADRESSEN in AKTIVEPGM of the shared data set. All checkboxes are cleared
    ''' first. Then each top-level row of that form's grid checks the address row with the same
    ''' IDENT, and its child rows are ignored.
    ''' </summary>
    Private Sub tsmiMarkierenAusGLAdressen_Click(sender As Object, e As EventArgs) Handles tsmiMarkierenAusGLAdressen.Click
        Try
            '***********************************************************************************************************************************************************************************
            'Anzeigen:
            'Adressverwaltung ist schon offen => aktuell markierte Datensätze der Adressverwaltung werden in der Auswahl markiert
            iBSVariable.GLDLLVar.dsIBS.Tables("AKTIVEPGM").DefaultView.RowFilter = "NAME='GLADRESSEN'"
            If iBSVariable.GLDLLVar.dsIBS.Tables("AKTIVEPGM").DefaultView.Count > 0 Then
                '***********************************************************************************************************************************************************************************

                'Alle markierten Datensätze im Grid Auswahl unmarkieren
                For Each g1ugrow As UltraGridRow In ugAuswahl.Rows
                    g1ugrow.Cells("XAW").Value = False
                    ' Update pushes each cleared value to its data row at once.
                    g1ugrow.Update()
                Next

                ' The FORM column holds the open form instance, which is cast to GLADRESSEN to
                ' reach its grid.
                Dim Formref As GLADRESSEN = CType(iBSVariable.GLDLLVar.dsIBS.Tables("AKTIVEPGM").DefaultView(0)("FORM"), GLADRESSEN)


                'Grid lesen im Übergabeformular
                For Each g1ugrow As UltraGridRow In Formref.ugAnzeige.Rows
                    'Nur die Hauptzeilen beachten, die Detailzeilen werden uninteressant (nur eine Adresse, ggf. mit alternativen Ansprechpartnern)
                    If g1ugrow.Band.Index = 0 Then
                        ' LFDNR IS NULL limits the match to the address row itself and excludes
                        ' its contact persons. dtAuswahl.DefaultView is a different view from
                        ' dvAuswahl, so this filter does not change what the grid shows.
                        dtAuswahl.DefaultView.RowFilter = "IDENT=" & iBSLng(g1ugrow.Cells("IDENT").Value) & " AND LFDNR IS NULL"
                        ' Only a single exact match is checked; an IDENT that is not in the
                        ' selection changes nothing.
                        If dtAuswahl.DefaultView.Count = 1 Then
                            dtAuswahl.DefaultView(0)("XAW") = True
                        End If
                    End If

                Next

            Else
                MessageBox.Show("Adressverwaltung ist nicht aktiv.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            Dim Fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' The temporary filter is removed even after an error, leaving the default view
            ' unfiltered for the next use.
            dtAuswahl.DefaultView.RowFilter = ""
        End Try

    End Sub
#End Region

End Class
