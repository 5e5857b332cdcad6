' Reads and writes the application's database tables over ODBC, using statements whose ? markers
' are bound by position in the order the parameters are added. Most query methods build an
' OdbcCommand and pass it to the private DBCon helper, which fills a DataTable or a single
' DataRow. Other methods open their own connection through Get_DBCONNECTION or Get_GECONNECTION,
' report through ByRef return codes and close it in Finally. Tables read with DBCon("GEIBS") use
' the AppVar.cnnStrgKAIBS connection string, everything else cnnStrgDBIBS. GetPAR_FIGLOBAL must
' run before the FISACH and GLSL_UST queries, because it fills the AppVar group values they filter
' on.
Imports GL
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System


Public Class DB_Zugriff

    ''' <summary>
    ''' Per-instance AppVariable holding connection strings, the current FIRMA and BENUTZER, and the
    ''' group values FIGRP, FIGRP_SL_UST and FIGRP_ZB. GetPAR_FIGLOBAL writes those groups and
    ''' GetFISACH_1ROW, both GET_FISACH functions and both GET_GLSL_UST read them back from this
    ''' same field, so they only agree when they are called on the same DB_Zugriff instance.
    ''' </summary>
    Private AppVar As New AppVariable
    ''' <summary>
    ''' Default DBCon on the DBIBS connection string, created in New and shared by every method that
    ''' does not build its own DBCon. If the constructor's Try fails it stays Nothing. The
    ''' transaction wrappers further down keep their pending state inside this object.
    ''' </summary>
    Private My_dbConnection As DBCon
    Private ibsFkt As New iBSFunktionen
    ''' <summary>
    ''' Loads the ADFAUSER row(s) for a procedure and user, widened by the matching GLFIRMA columns.
    ''' The LEFT OUTER JOIN keeps a user row even when its FIRMA has no GLFIRMA entry; the joined
    ''' columns are then DBNull. The three-argument GET_DT_Adapter returns an empty table instead of
    ''' Nothing on error, so callers can test Rows.Count directly.
    ''' </summary>
    Public Function GET_ADFAUSER(ByVal ue_VERFAHREN As String, ByVal ue_BENUTZER As String) As DataTable

        Dim _dt As New DataTable
        Dim _cmd As New OdbcCommand
        Dim query As String = ""

        ' The two ? markers are bound in the order the parameters are added below: VERFAHREN
        ' first, BENUTZER second. Swapping the Add calls would swap the filter values.
        query = "SELECT * from ADFAUSER LEFT OUTER JOIN GLFIRMA ON ADFAUSER.FIRMA = GLFIRMA.FIRMA WHERE VERFAHREN = ? " & _
                "  AND BENUTZER = ?"
        _cmd.CommandText = query

        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = ue_VERFAHREN
        _cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = ue_BENUTZER

        _dt = My_dbConnection.GET_DT_Adapter(_cmd, "ADFAUSER", False)

        Return _dt

    End Function


#Region " Table BBFIRMA "

    ''' <summary>
    ''' Returns the single BBFIRMA row for a firm, or Nothing. GET_SingleDR_Adapter already yields
    ''' Nothing for zero rows, for more than one row and for database errors, so the Catch here only
    ''' sees failures in building the command. The Finally disposes the command after the row has
    ''' been fetched, which leaves the returned DataRow intact.
    ''' </summary>
    Public Function GetBBFIRMA_1ROW(ByVal Firma As Integer) As DataRow
        Dim _cmd As OdbcCommand = Nothing
        Dim _dt As New DataTable

        Try
            _cmd = New OdbcCommand
            _cmd.CommandText = "SELECT * FROM BBFIRMA WHERE FIRMA = ?"

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = Firma
            ' In Pool_open nachschauen, Master, Slave und DBT eintragen
            Return My_dbConnection.GET_SingleDR_Adapter(_cmd)
        Catch ex As Exception
            ' The Fehlermeldung object is created only for its side effect of reporting the
            ' exception with its stack trace; the method then answers Nothing like a missing row.
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
            Return Nothing
        Finally
            If Not _cmd Is Nothing Then
                _cmd.Dispose()
            End If
        End Try

    End Function

#End Region

#Region " Table BBKSTK "

    ''' <summary>
    ''' Same pattern as GetBBFIRMA_1ROW, keyed by firm and cost centre. KST arrives as Int64 and is
    ''' sent as Numeric so large account numbers are not truncated to Integer.
    ''' </summary>
    Public Function GetBBKSTK_1ROW(ByVal FIRMA As Integer, ByVal KST As Int64) As DataRow
        Dim _cmd As OdbcCommand = Nothing

        Try
            _cmd = New OdbcCommand
            _cmd.CommandText = "SELECT * FROM BBKSTK WHERE FIRMA = ? AND KST = ?"

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = FIRMA
            _cmd.Parameters.Add("KST", OdbcType.Numeric).Value = KST
            Return My_dbConnection.GET_SingleDR_Adapter(_cmd)

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
            Return Nothing
        Finally
            If Not _cmd Is Nothing Then
                _cmd.Dispose()
            End If
        End Try


    End Function

#End Region

#Region " Table DRFORM "
    ''' <summary>
    ''' Lists FORMULAR and BEZ of DRFORM for one program. It uses a fresh DBCon("DBIBS"); any name
    ''' other than "GEIBS" selects the DBIBS string. The two-argument GET_DT_Adapter returns Nothing
    ''' on error rather than an empty table, so callers must test for Nothing first.
    ''' </summary>
    Public Function GET_FORMULARE(ByVal ue_PROGRAMM As String) As DataTable

        Dim _myDBC As New DB_Zugriff.DBCon("DBIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT FORMULAR, BEZ FROM DRFORM WHERE PROGRAMM = ?"

        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = ue_PROGRAMM

        Return _myDBC.GET_DT_Adapter(_cmd, "DRFORM")

    End Function

#End Region

#Region " Table FIPERS "

    ''' <summary>
    ''' Returns one FIPERS row joined with its address from GLADRES in a single DataRow, matched
    ''' through FIPERS.IDENT_ADRESSE = GLADRES.IDENT. If no address row matches, the inner join
    ''' yields no row and the result is Nothing; if several match, GET_SingleDR_Adapter also answers
    ''' Nothing after its message box.
    ''' </summary>
    Public Function GetFIPERS_GLADRES_1ROW(ByVal FIRMA As Integer,
                                           ByVal KTOA As String,
                                           ByVal KTO As Int64) As DataRow

        ' --------------------------------------------------------------------------------
        'Daten aus FIPERS u. GLADRES in einer einzigen DataRow lesen und übergeben.
        ' --------------------------------------------------------------------------------

        Dim _cmd As OdbcCommand = Nothing
        Dim _dtFIPERS_GLADRES As DataRow = Nothing

        Try
            _cmd = New OdbcCommand
            ' SELECT * over both tables puts the columns of FIPERS and GLADRES side by side in one
            ' row; the three markers bind FIRMA, KTOA and KTO in that order.
            _cmd.CommandText = "SELECT * " & _
                                   "FROM FIPERS, GLADRES " & _
                                   "WHERE FIPERS.FIRMA = ? " & _
                                   "AND FIPERS.KTOA = ? " & _
                                   "AND FIPERS.KTO = ? " & _
                                   "AND GLADRES.IDENT = FIPERS.IDENT_ADRESSE"
            _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
            _cmd.Parameters.Add("KTOA", OdbcType.Char).Value = KTOA
            _cmd.Parameters.Add("KTO", OdbcType.Numeric).Value = KTO

            ' In Pool_open nachschauen, Master, Slave und DBT eintragen
            _dtFIPERS_GLADRES = My_dbConnection.GET_SingleDR_Adapter(_cmd)
            Return _dtFIPERS_GLADRES

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
            Return Nothing
        Finally
            If Not _cmd Is Nothing Then
                _cmd.Dispose()
            End If
        End Try

    End Function

#End Region

#Region " Table FISACH "

    ''' <summary>
    ''' The parameters are untyped, so FIRMA and KTO arrive as Object and are sent as Numeric. The
    ''' third filter GRP comes from AppVar.FIGRP, so the row found depends on GetPAR_FIGLOBAL having
    ''' set the group on this instance; otherwise it matches whatever value AppVariable starts with.
    ''' </summary>
    Public Function GetFISACH_1ROW(ByVal FIRMA, ByVal KTO) As DataRow

        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM FISACH WHERE FIRMA = ? AND KTO = ? AND GRP = ?"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("KTO", OdbcType.Numeric).Value = KTO
        _cmd.Parameters.Add("GRP", OdbcType.Char).Value = AppVar.FIGRP
        Return My_dbConnection.GET_SingleDR_Adapter(_cmd)
    End Function

    ''' <summary>
    ''' All FISACH accounts of one account type for the firm, restricted to the current FIGRP group
    ''' and sorted by KTO. withSchema True adds primary-key information, which a later
    ''' UPDATE_DATATABLE call needs to build its commands.
    ''' </summary>
    Public Function GET_FISACH(ByVal FIRMA As Integer,
                               ByVal KTOA As String,
                               ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM FISACH WHERE FIRMA = ? AND GRP = ? AND KTOA = ? ORDER BY KTO"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("GRP", OdbcType.Char).Value = AppVar.FIGRP
        _cmd.Parameters.Add("KTOA", OdbcType.Char).Value = KTOA

        Return My_dbConnection.GET_DT_Adapter(_cmd, "FISACH", withSchema)

    End Function

    ''' <summary>
    ''' Same as the overload above but across all account types of the firm within FIGRP; no ORDER
    ''' BY is given, so the row order is whatever the database returns.
    ''' </summary>
    Public Function GET_FISACH(ByVal FIRMA As Integer,
                               ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM FISACH WHERE FIRMA = ? AND GRP = ?"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("GRP", OdbcType.Char).Value = AppVar.FIGRP

        Return My_dbConnection.GET_DT_Adapter(_cmd, "FISACH", withSchema)

    End Function

#End Region

#Region " Table FISTAMM "

    ''' <summary>
    ''' Reads the DATEN text of one FISTAMM entry identified by firm, IDENT, SO_NR and user.
    ''' GET_SCALAR returns the first column of the first row, or Nothing when no row matches or the
    ''' query fails, and the value is passed through iBSStr before being returned.
    ''' </summary>
    Public Function GetFISTAMM_DATEN(ByVal FIRMA As Integer,
                                    ByVal IDENT As String,
                                    ByVal SO_NR As String,
                                    ByVal BENUTZER As String) As String

        ' ----------------------------------------------------------------------------------------------------
        Dim _cmd As New OdbcCommand

        _cmd.CommandText = "SELECT DATEN FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"

        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("IDENT", OdbcType.Char).Value = IDENT
        _cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = SO_NR
        _cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER

        ' -------------------------------------------------------
        Return iBSStr(My_dbConnection.GET_SCALAR(_cmd))

    End Function
#End Region

    ''' <summary>
    ''' Loads the FI parameter string stored in FISTAMM under IDENT "PARA", SO_NR "FIGLOBAL" and
    ''' user "*", and uses it to set the group values on AppVar. Only when the item GLOBAL reads "T"
    ''' are the three area flags examined; each flag equal to "G" copies its own group into AppVar.
    ''' For example GLOBAL=T, SACH=G, SACH_GRP=ABC sets FIGRP to "ABC" while FIGRP_SL_UST and
    ''' FIGRP_ZB keep their current values unless their flags are also "G".
    ''' </summary>
    Public Sub GetPAR_FIGLOBAL(ByVal FIRMA As Integer)
        ' Parameter zur Zeit für FI
        ' Rückgabe GRP      

        ' --------------------------------------------------------------------------------

        Dim PAR_FIGLOBAL As String
        ' Local buffers start as empty strings so an item that GetItemID does not find leaves a
        ' value that never equals "T" or "G".
        Dim [GLOBAL] As String = ""
        Dim SACH As String = ""
        Dim SACH_GRP As String = ""
        Dim SL_UST As String = ""
        Dim SL_UST_GRP As String = ""
        Dim ZB As String = ""
        Dim ZB_GRP As String = ""


        PAR_FIGLOBAL = GetFISTAMM_DATEN(FIRMA, "PARA", "FIGLOBAL", "*")
        ' Without a stored parameter string the AppVar groups keep their previous values and the
        ' method ends.
        If PAR_FIGLOBAL Is Nothing Then
            Return
        End If

        If GetItemID(PAR_FIGLOBAL, "GLOBAL", [GLOBAL]) = True Then
            If [GLOBAL] = "T" Then
                GetItemID(PAR_FIGLOBAL, "SACH", SACH)
                GetItemID(PAR_FIGLOBAL, "SACH_GRP", SACH_GRP)

                GetItemID(PAR_FIGLOBAL, "SL_UST", SL_UST)
                GetItemID(PAR_FIGLOBAL, "SL_UST_GRP", SL_UST_GRP)

                GetItemID(PAR_FIGLOBAL, "ZB", ZB)
                GetItemID(PAR_FIGLOBAL, "ZB_GRP", ZB_GRP)

                ' Each area is independent: a flag other than "G" leaves that area's AppVar group
                ' untouched rather than clearing it.
                If SACH = "G" Then
                    AppVar.FIGRP = SACH_GRP
                End If
                If SL_UST = "G" Then
                    AppVar.FIGRP_SL_UST = SL_UST_GRP
                End If
                If ZB = "G" Then
                    AppVar.FIGRP_ZB = ZB_GRP
                End If
            End If
        End If

        Return
    End Sub

#Region " Table FITEXTE "

    ''' <summary>
    ''' All FITEXTE lines for one IDENT, ordered by NR so multi-line texts come back in sequence.
    ''' </summary>
    Public Function GET_FITEXTE(ByVal IDENT As String, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _dt As New DataTable
        Dim _cmd As New OdbcCommand

        _cmd.CommandText = "SELECT * FROM FITEXTE WHERE IDENT = ? ORDER BY NR"
        _cmd.Parameters.Add("IDENT", OdbcType.Char).Value = IDENT

        _dt = My_dbConnection.GET_DT_Adapter(_cmd, "FITEXTE", withSchema)

        Return _dt

    End Function

#End Region

#Region " Table GEART "

    '--------------------------------------------------------------------------------
    'Alle Artikel in der GEART
    '--------------------------------------------------------------------------------
    Public Function GET_GEART(ByVal iFirma As Integer, ByVal withSchema As Boolean) As DataTable

        ' All GEART articles of a firm, sorted by category and article. The DBCon("GEIBS")
        ' constructor switches to AppVar.cnnStrgKAIBS; every GE* table in this class is read that
        ' way.
        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEART WHERE FIRMA = ? ORDER BY KAT, ART"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = iFirma
        Return _myDBC.GET_DT_Adapter(_cmd, "GEART", withSchema)

    End Function

    '--------------------------------------------------------------------------------
    'Alle Artikel in der GEART einer Kategorie
    '--------------------------------------------------------------------------------
    Public Function GET_GEART(ByVal iFirma As Integer, ByVal strKAT As String, ByVal withSchema As Boolean) As DataTable

        ' The overloads of GET_GEART are told apart only by the type of the third argument:
        ' Boolean selects this category list, String the MC pattern search, Int64 the
        ' single-article lookup. Passing an Integer variable where Int64 is meant therefore
        ' changes which query runs.
        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEART WHERE FIRMA = ? AND KAT = ? "
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = iFirma
        _cmd.Parameters.Add("KAT", OdbcType.Char).Value = strKAT
        Return _myDBC.GET_DT_Adapter(_cmd, "GEART", withSchema)

    End Function

    ''' <summary>
    ''' MC is compared with LIKE exactly as supplied, so the caller must add any % or _ wildcards
    ''' itself; unlike GET_GEBGL_LIKE nothing is appended here. No key schema is loaded, since
    ''' withSchema is fixed to False.
    ''' </summary>
    Public Function GET_GEART(ByVal ue_FIRMA As Integer, ByVal ue_KAT As String, ByVal ue_MC_Like As String) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEART WHERE FIRMA = ? AND KAT = ? AND MC LIKE ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = ue_FIRMA
        _cmd.Parameters.Add("KAT", OdbcType.Char).Value = ue_KAT
        _cmd.Parameters.Add("MC", OdbcType.VarChar).Value = ue_MC_Like
        Return _myDBC.GET_DT_Adapter(_cmd, "GEART", False)

    End Function

    ''' <summary>
    ''' Returns the article row when exactly one row matches, otherwise Nothing. Because the
    ''' three-argument GET_DT_Adapter returns an empty table on error, a failed query also ends as
    ''' Nothing here. ORDER BY ART has no effect on a single-row result.
    ''' </summary>
    Public Function GET_GEART(ByVal ue_Firma As Integer, ByVal ue_KAT As String, ByVal ue_ART As Int64) As DataRow

        ' --------------------------------------------------------------------------------
        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEART WHERE FIRMA = ? AND KAT = ? AND ART = ? ORDER BY ART"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = ue_Firma
        _cmd.Parameters.Add("KAT", OdbcType.Char).Value = ue_KAT
        _cmd.Parameters.Add("ART", OdbcType.Numeric).Value = ue_ART
        Dim _dtGEART As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEART", False)
        If Not _dtGEART Is Nothing AndAlso _dtGEART.Rows.Count = 1 Then
            Return (_dtGEART.Rows(0))
        Else
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' Looks up an article by firm and number across all categories; if the same ART exists in two
    ''' categories the count is 2 and the result is Nothing.
    ''' </summary>
    Public Function GET_GEART_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_ART As Int64) As DataRow

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEART WHERE FIRMA = ?   AND ART = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("ART", OdbcType.Numeric).Value = ue_ART

        Dim _dtGEART As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEART", False)
        If Not _dtGEART Is Nothing AndAlso _dtGEART.Rows.Count = 1 Then
            Return (_dtGEART.Rows(0))
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEBAL "
    ''' <summary>
    ''' Returns one GEBAL row for firm, AUSGABE and article, or Nothing unless exactly one matches.
    ''' </summary>
    Public Function GET_GEBAL_1ROW(ByVal ue_Firma As Integer,
                                   ByVal ue_AUSGABE As Integer,
                                   ByVal ue_ART As Int64) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBAL WHERE FIRMA = ? AND AUSGABE = ? AND ART = ? "
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_Firma
        ' The parameter is named "KAT" but carries AUSGABE; ODBC ? markers bind by position, so
        ' only the order of the Add calls matters, not the names.
        _cmd.Parameters.Add("KAT", OdbcType.Int).Value = ue_AUSGABE
        _cmd.Parameters.Add("ART", OdbcType.Numeric).Value = ue_ART

        Dim _dtGEBAL As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEBAL", False)
        If Not _dtGEBAL Is Nothing AndAlso _dtGEBAL.Rows.Count = 1 Then
            Return (_dtGEBAL.Rows(0))
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEBELA "

    ''' <summary>
    ''' All GEBELA rows of a firm from the KAIBS connection.
    ''' </summary>
    Public Function GET_GEBELA(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBELA WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GEBELA", withSchema)

    End Function

    ''' <summary>
    ''' Single GEBELA row by firm and BELA; the second parameter's name "NR" is irrelevant because
    ''' binding is positional.
    ''' </summary>
    Public Function GET_GEBELA_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_BELA As Integer) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBELA WHERE FIRMA = ?   AND BELA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("NR", OdbcType.Int).Value = ue_BELA

        Dim _dtGEBELA As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEBELA", False)
        If Not _dtGEBELA Is Nothing AndAlso _dtGEBELA.Rows.Count = 1 Then
            Return (_dtGEBELA.Rows(0))
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEBGL "

    ''' <summary>
    ''' One GEBGL row by BGLID and BGLNR, assembled from three string pieces; the extra spaces
    ''' between them keep the SQL tokens apart. Returns Nothing unless exactly one row matches.
    ''' </summary>
    Public Function GET_GEBGL_1ROW(ByVal ue_BGLID As Integer, ByVal ue_BGLNR As String) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBGL"
        _cmd.CommandText += " WHERE BGLID = ?"
        _cmd.CommandText += "   AND BGLNR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("BGLID", OdbcType.Int).Value = ue_BGLID
        _cmd.Parameters.Add("BGLNR", OdbcType.VarChar).Value = ue_BGLNR

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEBGL", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Prefix search on BGLNR: a % is appended to the caller's value, so "12" becomes "12%" and
    ''' matches "12", "120" and "12A". Wildcards already inside ue_BGLNR stay active.
    ''' </summary>
    Public Function GET_GEBGL_LIKE(ByVal ue_BGLID As Integer, ByVal ue_BGLNR As String, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBGL WHERE BGLID = ?   AND BGLNR LIKE ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("BGLID", OdbcType.Numeric).Value = ue_BGLID
        _cmd.Parameters.Add("BGLNR", OdbcType.VarChar).Value = ue_BGLNR & "%"
        Return _myDBC.GET_DT_Adapter(_cmd, "GEBGL", withSchema)


    End Function

    ''' <summary>
    ''' Returns an empty DataTable carrying only the column layout of GEBGL, named as the caller
    ''' asks, for use as a template. FillSchema reads the structure without fetching rows. Any
    ''' failure is swallowed, and the caller then gets a table without columns whose name was not
    ''' set.
    ''' </summary>
    Public Function StrukturGEBGL(ByVal ue_TabellenName As String) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter
        Dim _dt As New DataTable

        Try
            _cmd.Connection = Get_GECONNECTION()
            _cmd.CommandText = "SELECT * FROM GEBGL"
            _cmd.CommandType = CommandType.Text
            _oAdp.SelectCommand = _cmd
            _oAdp.FillSchema(_dt, SchemaType.Source)
            _dt.TableName = ue_TabellenName

        Catch ex As Exception

        End Try

        Return _dt

    End Function

    ''' <summary>
    ''' Counts the GEBGL rows of one BGLID through the ANZAHL alias. If the result table has no
    ''' single row, the method answers 0, so a failed query and an empty set look the same.
    ''' </summary>
    Public Function GET_GEBGL_ANZAHL_SAETZE(ByVal ue_BGLID As Integer) As Integer

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT COUNT(*) AS ANZAHL FROM GEBGL"
        _cmd.CommandText = _cmd.CommandText & " WHERE BGLID = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("BGLID", OdbcType.Int).Value = ue_BGLID

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEBGL", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return CInt(_dt.Rows(0)("ANZAHL"))
        Else
            Return 0
        End If

    End Function

#End Region

#Region " Table GEBGLGRP "

    ''' <summary>
    ''' Same counting idea for GEBGLGRP, but the unnamed COUNT(*) column is read by index 0 instead
    ''' of by alias.
    ''' </summary>
    Public Function GET_GEBGLGRP_COUNT(ByVal ue_BGLID As Integer) As Integer
        '___________________________________________________________________________________

        Dim _cmd As New OdbcCommand
        Dim _myDBC As New DBCon("GEIBS")

        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT COUNT(*) FROM GEBGLGRP"
        _cmd.CommandText += " WHERE BGLID = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("BGLID", OdbcType.Char).Value = ue_BGLID

        Dim _dt As DataTable
        _dt = _myDBC.GET_DT_Adapter(_cmd, "GEBGLGRP", False)

        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return CInt(_dt.Rows(0)(0))
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' All GEBGLGRP rows, or only those of one BGLID when ue_BGLID is greater than 0. With 0 or a
    ''' negative value no WHERE clause and no parameter are added, so the whole table is returned.
    ''' </summary>
    Public Function GET_GEBGLGRP(ByVal ue_BGLID As Integer, ByVal withSchema As Boolean) As DataTable
        '___________________________________________________________________________________

        Dim _cmd As New OdbcCommand
        Dim _myDBC As New DBCon("GEIBS")

        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBGLGRP"

        If ue_BGLID > 0 Then
            _cmd.CommandText += " WHERE BGLID = ?"
            _cmd.Parameters.Clear()
            _cmd.Parameters.Add("BGLID", OdbcType.Char).Value = ue_BGLID
        End If

        Return _myDBC.GET_DT_Adapter(_cmd, "GEBGLGRP", withSchema)

    End Function

#End Region

#Region " Table GEBGLID "

    ''' <summary>
    ''' Every row of GEBGLID without any filter.
    ''' </summary>
    Public Function GET_GEBGLID(ByVal withSchema As Boolean) As DataTable
        '___________________________________________________________________________________

        Dim _cmd As New OdbcCommand
        Dim _myDBC As New DBCon("GEIBS")

        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBGLID"
        Return _myDBC.GET_DT_Adapter(_cmd, "GEBGLID", withSchema)

    End Function

    ''' <summary>
    ''' Highest BGLID in GEBGLID. On an empty table MAX yields DBNull, whose ToString is "", so the
    ''' method returns 0; a caller adding 1 then starts at 1.
    ''' </summary>
    Public Function GET_GEBGLID_MAX() As Integer
        '___________________________________________________________________________________

        Dim _cmd As New OdbcCommand
        Dim _myDBC As New DBCon("GEIBS")

        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT MAX(BGLID) AS BGLID_MAX FROM GEBGLID"
        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEBGLID", False)
        If Not _dt Is Nothing AndAlso _dt.Rows(0)("BGLID_MAX").ToString <> "" Then
            Return CInt(_dt.Rows(0)("BGLID_MAX"))
        Else
            Return 0
        End If

    End Function

#End Region

#Region " Table GEBST "

    ''' <summary>
    ''' All GEBST rows of a firm; FIRMA is sent as Char and converted by the driver.
    ''' </summary>
    Public Function GET_GEBST(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBST WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GEBST", withSchema)

    End Function

    ''' <summary>
    ''' Like the overload above but with a caller-chosen column list. ue_Felder is placed verbatim
    ''' between SELECT and FROM, so it must be a comma-separated list of column names; a blank or
    ''' whitespace-only value falls back to "*".
    ''' </summary>
    Public Function GET_GEBST(ByVal ue_FIRMA As Integer, ByVal ue_Felder As String, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand

        If ue_Felder.Trim = "" Then ue_Felder = "*"

        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT " & ue_Felder & " FROM GEBST WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GEBST", withSchema)

    End Function

    ''' <summary>
    ''' GEBST rows for firm, customer and order. FIRMA and FIRMA_GER both receive ue_FIRMA. With
    ''' ue_DEB greater than 0 FIRMA_DEB is also ue_FIRMA; with 0 or less both FIRMA_DEB and DEB are
    ''' matched against 0. Example: firm 5, DEB 0, BST 7 gives FIRMA=5, FIRMA_GER=5, FIRMA_DEB=0,
    ''' DEB=0, BST=7.
    ''' </summary>
    Public Function GET_GEBST(ByVal ue_FIRMA As Integer,
                              ByVal ue_DEB As Int64,
                              ByVal ue_BST As Int64,
                              ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------
        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBST WHERE FIRMA = ? " & _
                            "  AND FIRMA_GER = ? " & _
                            "  AND FIRMA_DEB = ? " & _
                            "  AND DEB = ? " & _
                            "  AND BST = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("FIRMA_GER", OdbcType.Char).Value = ue_FIRMA

        ' Both branches add exactly two parameters so the following BST value still lands on the
        ' fifth marker.
        If ue_DEB > 0 Then
            _cmd.Parameters.Add("FIRMA_DEB", OdbcType.Char).Value = ue_FIRMA
            _cmd.Parameters.Add("DEB", OdbcType.Char).Value = ue_DEB
        Else
            _cmd.Parameters.Add("FIRMA_DEB", OdbcType.Char).Value = 0
            _cmd.Parameters.Add("DEB", OdbcType.Char).Value = 0
        End If

        _cmd.Parameters.Add("BST", OdbcType.Char).Value = ue_BST
        Return _myDBC.GET_DT_Adapter(_cmd, "GEBST", withSchema)

    End Function

    ''' <summary>
    ''' GEBST rows of a firm for one order number, whatever customer they belong to.
    ''' </summary>
    Public Function GET_GEBST(ByVal ue_FIRMA As Integer,
                             ByVal ue_BST As Int64,
                             ByVal withSchema As Boolean) As DataTable

        ' -----------------------------------------------------------------------------------
        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBST WHERE FIRMA = ?" & _
                            "  AND BST = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("BST", OdbcType.Char).Value = ue_BST

        Return _myDBC.GET_DT_Adapter(_cmd, "GEBST", withSchema)

    End Function

    ''' <summary>
    ''' Single-row form of the five-key GEBST query. Unlike the table version above, FIRMA_DEB
    ''' always receives ue_FIRMA with no special case for DEB 0. Returns Nothing unless exactly one
    ''' row matches.
    ''' </summary>
    Public Function GET_GEBST_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_DEB As Int64, ByVal ue_BST As Int64) As DataRow

        ' --------------------------------------------------------------------------------
        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEBST WHERE FIRMA = ? " & _
                            "  AND FIRMA_GER = ? " & _
                            "  AND FIRMA_DEB = ? " & _
                            "  AND DEB = ? " & _
                            "  AND BST = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("FIRMA_GER", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("FIRMA_DEB", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("DEB", OdbcType.Char).Value = ue_DEB
        _cmd.Parameters.Add("BST", OdbcType.Char).Value = ue_BST

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEBST", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEFIRMA "

    '--------------------------------------------------------------------------------
    'Einen Satz der GEFIRMA zu einer Firma
    '--------------------------------------------------------------------------------

    Public Function GET_GEFIRMA_1ROW(ByVal ue_FIRMA As Integer) As DataRow

        ' GEFIRMA holds the settings of one firm; the method returns that row or Nothing when zero
        ' or several match.
        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEFIRMA"
        _cmd.CommandText += " WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEFIRMA", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEGER "

    ''' <summary>
    ''' All GEGER rows of a firm. The following overloads share the shape (Integer, x, Boolean) and
    ''' are chosen by the type of x: Integer filters GART, Int64 filters GNR, String does an MC LIKE
    ''' search.
    ''' </summary>
    Public Function GET_GEGER(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGER WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GEGER", withSchema)

    End Function

    ''' <summary>
    ''' Filters GEGER by GART; called with an Integer second argument.
    ''' </summary>
    Public Function GET_GEGER(ByVal ue_FIRMA As Integer, ByVal ue_GART As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGER WHERE FIRMA = ?" & _
                                      "  AND GART = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("GART", OdbcType.Int).Value = ue_GART
        Return _myDBC.GET_DT_Adapter(_cmd, "GEGER", withSchema)

    End Function

    ''' <summary>
    ''' Filters GEGER by GNR; the second argument must be Int64, otherwise the GART overload is
    ''' picked instead.
    ''' </summary>
    Public Function GET_GEGER(ByVal ue_FIRMA As Integer, ByVal ue_GNR As Int64, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGER WHERE FIRMA = ?" & _
                                      "  AND GNR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR
        Return _myDBC.GET_DT_Adapter(_cmd, "GEGER", withSchema)

    End Function

    ''' <summary>
    ''' MC is compared with LIKE as given, so a plain value without % behaves like an equality test
    ''' on the padded Char value.
    ''' </summary>
    Public Function GET_GEGER(ByVal ue_FIRMA As Integer, ByVal ue_MC As String, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGER WHERE FIRMA = ?" & _
                                      "  AND MC like ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA

        _cmd.Parameters.Add("MC", OdbcType.Char).Value = ue_MC
        Return _myDBC.GET_DT_Adapter(_cmd, "GEGER", withSchema)

    End Function

    ''' <summary>
    ''' Single GEGER row by firm and GNR; both values are sent as Char and converted by the driver.
    ''' Returns Nothing unless exactly one row matches.
    ''' </summary>
    Public Function GET_GEGER_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_GNR As Int64) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGER WHERE FIRMA = ?   AND GNR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("GNR", OdbcType.Char).Value = ue_GNR

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEGER", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function


#End Region

#Region " Table GEGERBGL "

    ''' <summary>
    ''' One GEGERBGL row keyed by firm, BGLID and GNR, or Nothing when zero or several rows match.
    ''' </summary>
    Public Function GET_GEGERBGL_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_BGLID As Integer, ByVal ue_GNR As Int64) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGERBGL WHERE FIRMA = ?   AND BGLID = ?   AND GNR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("BGLID", OdbcType.Int).Value = ue_BGLID
        _cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEGERBGL", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEGERZA "

    ''' <summary>
    ''' One GEGERZA row keyed by firm, BGLID, GNR and ZANR, with ZANR sent as VarChar so trailing
    ''' blanks are not added.
    ''' </summary>
    Public Function GET_GEGERZA_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_BGLID As Integer, ByVal ue_GNR As Int64, ByVal ue_ZANR As String) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGERZA WHERE FIRMA = ?   AND BGLID = ?   AND GNR = ?   AND ZANR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("BGLID", OdbcType.Int).Value = ue_BGLID
        _cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR
        _cmd.Parameters.Add("ZANR", OdbcType.VarChar).Value = ue_ZANR

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEGERZA", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' All GEGERZA rows of one GNR within a BGLID; withSchema controls whether key information is
    ''' loaded for later updates.
    ''' </summary>
    Public Function GET_GEGERZA(ByVal ue_FIRMA As Integer, ByVal ue_BGLID As Integer, ByVal ue_GNR As Int64, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGERZA WHERE FIRMA = ?   AND BGLID = ?   AND GNR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("BGLID", OdbcType.Int).Value = ue_BGLID
        _cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR

        Return _myDBC.GET_DT_Adapter(_cmd, "GEGERZA", withSchema)

    End Function

    ''' <summary>
    ''' Same as above across all BGLID values of the GNR.
    ''' </summary>
    Public Function GET_GEGERZA(ByVal ue_FIRMA As Integer, ByVal ue_GNR As Int64, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGERZA WHERE FIRMA = ?   AND GNR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR

        Return _myDBC.GET_DT_Adapter(_cmd, "GEGERZA", withSchema)

    End Function

#End Region

#Region " Table GEGERZUS "

    ''' <summary>
    ''' All GEGERZUS rows of a firm from the KAIBS connection.
    ''' </summary>
    Public Function GET_GEGERZUS(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEGERZUS WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GEGERZUS", withSchema)

    End Function

#End Region

#Region " Table GELKGR "

    ''' <summary>
    ''' All GELKGR rows of a firm.
    ''' </summary>
    Public Function GET_GELKGR(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")

        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GELKGR WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GELKGR", withSchema)

    End Function

    ''' <summary>
    ''' Single GELKGR row; the "NR" parameter name carries LKGR, which is fine because markers are
    ''' bound by position.
    ''' </summary>
    Public Function GET_GELKGR_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_LKGR As Integer) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")

        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GELKGR WHERE FIRMA = ?   AND LKGR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("NR", OdbcType.Int).Value = ue_LKGR

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GELKGR", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEMATPR "

    ''' <summary>
    ''' Reads one GEMATPR row for firm, customer firm, customer, order, category and article.
    ''' FIRMA_GER is filled with the same value as FIRMA, so the seven markers receive six caller
    ''' values. Returns Nothing unless exactly one row matches.
    ''' </summary>
    Public Function GET_GEMATPR_1ROW(ByVal ue_Firma As Integer,
                                     ByVal ue_FIRMA_DEB As Integer,
                                     ByVal ue_DEB As Int64,
                                     ByVal ue_BST As Int64,
                                     ByVal ue_KAT As String,
                                     ByVal ue_ART As Int64) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand

        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEMATPR WHERE FIRMA = ? AND FIRMA_GER = ? AND FIRMA_DEB = ? AND DEB = ? AND BST = ? AND KAT = ? AND ART = ? "
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_Firma
        _cmd.Parameters.Add("FIRMA_GER", OdbcType.Int).Value = ue_Firma
        _cmd.Parameters.Add("FIRMA_DEB", OdbcType.Int).Value = ue_FIRMA_DEB
        _cmd.Parameters.Add("DEB", OdbcType.Numeric).Value = ue_DEB
        _cmd.Parameters.Add("BST", OdbcType.Numeric).Value = ue_BST
        _cmd.Parameters.Add("KAT", OdbcType.Char).Value = ue_KAT
        _cmd.Parameters.Add("ART", OdbcType.Numeric).Value = ue_ART

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEMATPR", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEPARAM "

    ''' <summary>
    ''' All GEPARAM rows of one IDENT and SO_NR for a firm, for every user.
    ''' </summary>
    Public Function GET_GEPARAM(ByVal ue_FIRMA As Integer, ByVal ue_IDENT As String, ByVal ue_SO_NR As String) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEPARAM WHERE FIRMA = ?   AND IDENT = ?   AND SO_NR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("IDENT", OdbcType.Char).Value = ue_IDENT
        _cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = ue_SO_NR
        Return _myDBC.GET_DT_Adapter(_cmd, "GEPARAM", False)

    End Function

    ''' <summary>
    ''' Single GEPARAM row including the user as fourth key; Nothing when zero or several rows
    ''' match.
    ''' </summary>
    Public Function GET_GEPARAM_1ROW(ByVal ue_FIRMA As Integer,
                                     ByVal ue_IDENT As String,
                                     ByVal ue_SO_NR As String,
                                     ByVal ue_BENUTZER As String) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()

        _cmd.CommandText = "SELECT * FROM GEPARAM WHERE FIRMA = ?   AND IDENT = ?   AND SO_NR = ?   AND BENUTZER = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("IDENT", OdbcType.Char).Value = ue_IDENT
        _cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = ue_SO_NR
        _cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = ue_BENUTZER

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEPARAM", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEPREIS "

    ''' <summary>
    ''' All GEPREIS rows for firm, BGLID and GNR.
    ''' </summary>
    Public Function GET_GEPREIS(ByVal ue_FIRMA As Integer,
                                ByVal ue_BGLID As Integer,
                                ByVal ue_GNR As Int64,
                                ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEPREIS WHERE FIRMA = ?   AND BGLID = ?   AND GNR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("BGLID", OdbcType.Int).Value = ue_BGLID
        _cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR

        Return _myDBC.GET_DT_Adapter(_cmd, "GEPREIS", withSchema)

    End Function

    ''' <summary>
    ''' One GEPREIS row for seven key values. Two parameters are both named "GNR"; the second
    ''' carries ZANR and is correct only because binding follows the order of the Add calls.
    ''' </summary>
    Public Function GET_GEPREIS_1ROW(ByVal ue_FIRMA As Integer,
                                     ByVal ue_BGLID As Integer,
                                     ByVal ue_GNR As Int64,
                                     ByVal ue_ZANR As String,
                                     ByVal ue_PR_SATZ As Integer,
                                     ByVal ue_DEB As Int64,
                                     ByVal ue_BST As Int64) As DataRow


        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEPREIS WHERE FIRMA = ? " & _
                                    "  AND BGLID = ? " & _
                                    "  AND GNR = ? " & _
                                    "  AND ZANR = ? " & _
                                    "  AND PR_SATZ = ? " & _
                                    "  AND DEB = ? " & _
                                    "  AND BST = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("BGLID", OdbcType.Int).Value = ue_BGLID
        _cmd.Parameters.Add("GNR", OdbcType.Numeric).Value = ue_GNR
        _cmd.Parameters.Add("GNR", OdbcType.VarChar).Value = ue_ZANR
        _cmd.Parameters.Add("PR_SATZ", OdbcType.Int).Value = ue_PR_SATZ
        _cmd.Parameters.Add("DEB", OdbcType.Numeric).Value = ue_DEB
        _cmd.Parameters.Add("BST", OdbcType.Numeric).Value = ue_BST

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GEPREIS", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GEPREISE "

    ''' <summary>
    ''' All GEPREISE rows of a firm.
    ''' </summary>
    Public Function GET_GEPREISE(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GEPREISE WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GEPREISE", withSchema)

    End Function

#End Region

#Region " Table GETERMINART "

    ''' <summary>
    ''' All GETERMINART rows of a firm.
    ''' </summary>
    Public Function GET_GETERMINART(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GETERMINART WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GETERMINART", withSchema)

    End Function

#End Region

#Region " Table GETEXTE "
    ''' <summary>
    ''' All GETEXTE rows of a firm; GET_GETEXTE_GRP narrows them to one group and GET_GETEXTE_LISTE
    ''' returns a trimmed two-column copy.
    ''' </summary>
    Public Function GET_GETEXTE(ByVal ue_FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GETEXTE WHERE FIRMA = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        Return _myDBC.GET_DT_Adapter(_cmd, "GETEXTE", withSchema)

    End Function

    Public Function GET_GETEXTE_GRP(ByVal ue_FIRMA As Integer, ByVal ue_GRP As String, ByVal withSchema As Boolean) As DataTable

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GETEXTE WHERE FIRMA = ?   AND GRP = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
        _cmd.Parameters.Add("GRP", OdbcType.Char).Value = ue_GRP
        Return _myDBC.GET_DT_Adapter(_cmd, "GETEXTE", withSchema)

    End Function

    ''' <summary>
    ''' One GETEXTE row by firm, group and NR, or Nothing unless exactly one matches.
    ''' </summary>
    Public Function GET_GETEXTE_1ROW(ByVal ue_FIRMA As Integer,
                                     ByVal ue_GRP As String,
                                     ByVal ue_NR As String) As DataRow

        ' --------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("GEIBS")
        Dim _cmd As New OdbcCommand
        _cmd.Parameters.Clear()
        _cmd.CommandText = "SELECT * FROM GETEXTE WHERE FIRMA = ?   AND GRP = ?   AND NR = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
        _cmd.Parameters.Add("GRP", OdbcType.Char).Value = ue_GRP
        _cmd.Parameters.Add("NR", OdbcType.Char).Value = ue_NR
        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GETEXTE", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GLADRES "

    ''' <summary>
    ''' One GLADRES address by IDENT via GET_SingleDR_Adapter, which uses the DBIBS connection and
    ''' answers Nothing for zero or several rows.
    ''' </summary>
    Public Function GET_GLADRES(ByVal IDENT As Int64) As DataRow
        Dim _cmd As New OdbcCommand

        _cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = IDENT
        Return My_dbConnection.GET_SingleDR_Adapter(_cmd)

    End Function
#End Region

#Region " Table INS_GLEINSTELL "

    ''' <summary>
    ''' Inserts one GLEINSTELL row. The INSERT runs through the DataAdapter fill path, which
    ''' executes the statement. Because an INSERT yields no result set, the returned table is empty
    ''' on success and also empty on error, so the return value cannot tell the two apart.
    ''' </summary>
    Public Function INS_GLEINSTELL(ByVal FIRMA As Integer,
                                    ByVal IDENT As String,
                                    ByVal PROGRAMM As String,
                                    ByVal BENUTZER As String,
                                    ByVal DATEN As String) As DataTable
        Dim _cmd As New OdbcCommand
        Dim query As String = ""

        query = "insert into GLEINSTELL (FIRMA,IDENT,PROGRAMM,BENUTZER,DATEN) " & _
                "VALUES (?,?,?,?,?) "
        _cmd.CommandText = query

        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("IDENT", OdbcType.VarChar).Value = IDENT
        _cmd.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = PROGRAMM
        _cmd.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = BENUTZER
        _cmd.Parameters.Add("DATEN", OdbcType.VarChar).Value = DATEN

        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLEINSTELL", False)
    End Function

#End Region

#Region " Table GLFIRMA "

    '--------------------------------------------------------------------------------
    'Alle Firmen in der GLFIRMA
    '--------------------------------------------------------------------------------
    Public Function GET_GLFIRMA(ByVal withSchema As Boolean) As DataTable

        ' All firms sorted by number, from the DBIBS connection.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLFIRMA ORDER BY FIRMA"
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLFIRMA", withSchema)

    End Function

#End Region

#Region " Table GLFW_CODE "

    '--------------------------------------------------------------------------------
    'Alle Fremdwährungscodes einer Firma aus GLFW_CODE holen
    '--------------------------------------------------------------------------------
    Public Function GET_GLFW_CODE(ByVal FIRMA As Integer, ByVal withSchema As Boolean) As DataTable

        ' All currency codes of a firm sorted by FW_CODE. The two GET_GLFW_CODE overloads differ
        ' in the second argument: Boolean returns the list, Integer returns one row.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLFW_CODE WHERE FIRMA = ? ORDER BY FW_CODE"

        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLFW_CODE", withSchema)

    End Function
    ''' <summary>
    ''' One currency code of a firm, or Nothing for zero or several matches.
    ''' </summary>
    Public Function GET_GLFW_CODE(ByVal FIRMA As Integer, ByVal FW_CODE As Integer) As DataRow

        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLFW_CODE WHERE FIRMA = ? AND FW_CODE = ?"

        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("FW_CODE", OdbcType.Numeric).Value = FW_CODE
        Return My_dbConnection.GET_SingleDR_Adapter(_cmd)

    End Function

#End Region

#Region " Table GLME "

    '--------------------------------------------------------------------------------
    'Alle Mengeneinheiten lesen und sortiert bereitstellen
    '--------------------------------------------------------------------------------
    Public Function GET_GLME(ByVal withSchema As Boolean) As DataTable

        ' Units of measure are stored under FIRMA 0, so the parameter is fixed at 0 and the list
        ' is the same for every firm.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLME WHERE FIRMA = ? ORDER BY ME"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = 0
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLME", withSchema)

    End Function

    '--------------------------------------------------------------------------------
    'Alle Mengeneinheiten lesen und sortiert, rtrim, bereitstellen
    '--------------------------------------------------------------------------------
    Public Function GET_GLME_TRIM(ByVal withSchema As Boolean) As DataTable

        Dim _cmd As New OdbcCommand
        ' Same as GET_GLME but RTRIM removes the blank padding of the Char columns ME, TEXT and
        ' GRUND_ME, so values can be compared and shown without trimming in code.
        _cmd.CommandText = "SELECT FIRMA, RTRIM(ME) as ME, KZ_ME, U_VERSION, RTRIM(TEXT) as TEXT, ART, RTRIM(GRUND_ME) as GRUND_ME, KATEGORIE, KALK_ME, KALK_NK, KALK_AE FROM GLME WHERE FIRMA = ? ORDER BY ME"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = 0
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLME", withSchema)

    End Function

    '--------------------------------------------------------------------------------
    'Einzelne Mengeneinheit als DataRow lesen 
    '--------------------------------------------------------------------------------
    Public Function GET_GLME(ByVal pME As String) As DataRow

        ' Single unit by code under FIRMA 0; pME is sent as Char, so it is matched after the
        ' driver's padding rules.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLME WHERE FIRMA = ? AND ME = ?"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = 0
        _cmd.Parameters.Add("ME", OdbcType.Char).Value = pME
        Return My_dbConnection.GET_SingleDR_Adapter(_cmd)

    End Function

#End Region

#Region " Table GLMEZO "

    '--------------------------------------------------------------------------------
    'Alle Mengeneinheitszoomsätze lesen 
    '--------------------------------------------------------------------------------
    Public Function GET_GLMEZO(ByVal withSchema As Boolean) As DataTable

        ' All unit conversion entries, again stored under FIRMA 0.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLMEZO WHERE FIRMA = ?"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = 0
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLMEZO", withSchema)

    End Function

    '--------------------------------------------------------------------------------
    'Einzelner Mengeneinheitszoomsatz nach QUELL_ME, ZIEL_ME lesen 
    '--------------------------------------------------------------------------------
    Public Function GET_GLMEZO(ByVal pQUELL_ME As String, ByVal pZIEL_ME As String) As DataRow

        ' One conversion entry from source unit to target unit; reversing the arguments looks up
        ' the opposite direction.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLMEZO WHERE FIRMA = ? AND QUELL_ME = ? AND ZIEL_ME = ?"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = 0
        _cmd.Parameters.Add("QUELL_ME", OdbcType.Char).Value = pQUELL_ME
        _cmd.Parameters.Add("ZIEL_ME", OdbcType.Char).Value = pZIEL_ME
        Return My_dbConnection.GET_SingleDR_Adapter(_cmd)

    End Function

#End Region

#Region " Table GLPARAM "

    '--------------------------------------------------------------------------------
    'Alle Parameter einer Prozedur lesen
    '--------------------------------------------------------------------------------
    Public Function GET_GLPARAM(ByVal FIRMA As Integer, ByVal IDENT As String, ByVal withSchema As Boolean) As DataTable

        ' All parameter rows of one IDENT for a firm, sorted by SO_NR.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = ? AND IDENT = ? ORDER BY SO_NR"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("IDENT", OdbcType.Char).Value = IDENT
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLPARAM", withSchema)

    End Function

    '--------------------------------------------------------------------------------
    'eine bestimmte Zeile der Table GLPARAM lesen
    '--------------------------------------------------------------------------------
    Public Function GET_GLPARAM(ByVal FIRMA As Integer, ByVal IDENT As String, ByVal SO_NR As String) As DataRow

        ' Single GLPARAM row through GET_SingleDR_Adapter; more than one match shows a message box
        ' and returns Nothing.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ?"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("IDENT", OdbcType.Char).Value = IDENT
        _cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = SO_NR
        Return My_dbConnection.GET_SingleDR_Adapter(_cmd)

    End Function

    ''' <summary>
    ''' Same lookup as the DataRow overload above but through a separate DBCon("DBIBS"); several
    ''' matches return Nothing without any message.
    ''' </summary>
    Public Function GET_GLPARAM_1ROW(ByVal FIRMA As Integer, ByVal IDENT As String, ByVal SO_NR As String) As DataRow
        '--------------------------------------------------------------------------------

        Dim _myDBC As New DB_Zugriff.DBCon("DBIBS")
        Dim _cmd As New OdbcCommand

        _cmd.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ?"
        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = FIRMA
        _cmd.Parameters.Add("IDENT", OdbcType.Char).Value = IDENT
        _cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = SO_NR

        Dim _dt As DataTable = _myDBC.GET_DT_Adapter(_cmd, "GLPARAM", False)
        If Not _dt Is Nothing AndAlso _dt.Rows.Count = 1 Then
            Return _dt.Rows(0)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " Table GLPLZ "

    ''' <summary>
    ''' The whole GLPLZ postcode table without filter.
    ''' </summary>
    Public Function GET_GLPLZ(ByVal withSchema As Boolean) As DataTable

        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLPLZ "
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLPLZ", withSchema)

    End Function

    ''' <summary>
    ''' Postcode entries for one country code and postcode; several places may share a postcode,
    ''' hence a table rather than a row.
    ''' </summary>
    Public Function GET_GLPLZ(ByVal LKZ As String, ByVal PLZ As String, ByVal withSchema As Boolean) As DataTable

        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLPLZ WHERE LKZ = ? AND PLZ = ? "
        _cmd.Parameters.Add("LKZ", OdbcType.Char).Value = LKZ
        _cmd.Parameters.Add("PLZ", OdbcType.Char).Value = PLZ
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLPLZ", withSchema)

    End Function

#End Region

#Region " Table GLREL "

    '--------------------------------------------------------------------------------
    'Alle ReleaseAngebote in GLREL lesen 
    '--------------------------------------------------------------------------------
    Public Function GET_GLREL(ByVal VERFAHREN As String) As DataTable

        ' All GLREL entries of one procedure, ordered by ART.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "SELECT * FROM GLREL WHERE VERFAHREN = ?  ORDER BY ART"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = VERFAHREN
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLREL", False)

    End Function

    '--------------------------------------------------------------------------------
    'ReleaseAngebote in GLREL Löschen 
    '--------------------------------------------------------------------------------
    Public Function DEL_GLREL(ByVal VERFAHREN As String, ByVal ART As String) As DataTable

        ' Deletes the GLREL entries of one procedure and ART through the fill path; the returned
        ' table is empty whether rows were deleted or not.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "DELETE  FROM GLREL " & _
                                    " WHERE VERFAHREN = ? " & _
                                    "  AND ART = ?  "
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = VERFAHREN
        _cmd.Parameters.Add("ART", OdbcType.VarChar).Value = ART
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLREL", False)


    End Function

    '--------------------------------------------------------------------------------
    'ReleaseAngebot in GLREL eintragen 
    '--------------------------------------------------------------------------------
    Public Function INS_GLREL(ByVal VERFAHREN As String, ByVal ART As String, ByVal KENNUNG As String) As Integer

        ' Inserts a GLREL entry stamped with the current local time and returns the value from the
        ' four-argument GET_DT_Adapter. With withID True that is the new identity (for DBIBS_DBTYP
        ' "MSS") or the sequence value read from "GLRELS1", built as table name plus "S1"; error
        ' paths return -1 or 0.
        Dim _cmd As New OdbcCommand
        _cmd.CommandText = "INSERT INTO GLREL (VERFAHREN,ART,DATZEIT,KENNUNG) VALUES ( ?, ?, ? ,? )"
        _cmd.Parameters.Clear()
        _cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = VERFAHREN
        _cmd.Parameters.Add("ART", OdbcType.Char).Value = ART
        _cmd.Parameters.Add("DATZEIT", OdbcType.DateTime).Value = Now
        _cmd.Parameters.Add("KENNUNG", OdbcType.Char).Value = KENNUNG
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLREL", False, True)


    End Function

#End Region

#Region " Table GLSL_UST "

    '--------------------------------------------------------------------------------
    'Alle Steuerlschlüssel einer Gruppe holen
    '--------------------------------------------------------------------------------
    Public Function GET_GLSL_UST(ByVal withSchema As Boolean) As DataTable

        ' Tax keys of the current FIGRP_SL_UST group. When the group is the literal "GLOBAL" the
        ' rows are read under the current firm, otherwise under FIRMA 0. Example: group "GLOBAL"
        ' with firm 3 gives FIRMA=3 AND GRP='GLOBAL'; group "ABC" gives FIRMA=0 AND GRP='ABC'.
        Dim _cmd As New OdbcCommand
        Dim _FIRMA As Integer
        If AppVar.FIGRP_SL_UST = "GLOBAL" Then _FIRMA = AppVar.FIRMA Else _FIRMA = 0

        _cmd.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? ORDER BY SL_UST"

        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = _FIRMA
        _cmd.Parameters.Add("GRP", OdbcType.Char).Value = AppVar.FIGRP_SL_UST
        Return My_dbConnection.GET_DT_Adapter(_cmd, "GLSL_UST", withSchema)

    End Function

    '--------------------------------------------------------------------------------
    'Einen Steuerlschlüssel einer Gruppe holen
    '--------------------------------------------------------------------------------
    Public Function GET_GLSL_UST(ByVal SL_UST) As DataRow

        ' Single tax key with the same firm/group choice as the list version; SL_UST is untyped
        ' and sent as Numeric.
        Dim _cmd As New OdbcCommand
        Dim _FIRMA As Integer
        If AppVar.FIGRP_SL_UST = "GLOBAL" Then _FIRMA = AppVar.FIRMA Else _FIRMA = 0

        _cmd.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"

        _cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = _FIRMA
        _cmd.Parameters.Add("GRP", OdbcType.Char).Value = AppVar.FIGRP_SL_UST
        _cmd.Parameters.Add("SL_UST", OdbcType.Numeric).Value = SL_UST
        Return My_dbConnection.GET_SingleDR_Adapter(_cmd)

    End Function

#End Region

#Region " Table GLVORL "

    ''' <summary>
    ''' Appends a queue entry to GLVORL under priority ue_PRI with the next free LFDNR. Each pass
    ''' either returns True after the insert or False on an error. The code treats native error 1 as
    ''' a key clash, raises LFDNR by one and tries again. Example: highest LFDNR 17 gives a first
    ''' attempt with 18; if that clashes, the next attempt uses 19.
    ''' </summary>
    Public Function PUT_GLVORL(ByVal ue_PRI As Integer,
                                 ByVal ue_FIRMA As Integer,
                                 ByVal ue_PROGRAMM As String,
                                 ByVal ue_VERFAHREN As String,
                                 ByVal ue_BENUTZER As String,
                                 ByVal ue_DATEN As String) As Boolean

        ' --------------------------------------------------------------------------------
        Dim _cnn As New OdbcConnection
        Dim _cmd As New OdbcCommand
        ' The starting number is read before the Try through GET_SCALAR on its own connection, so
        ' its errors do not reach this method's handlers.
        Dim _LFDNR As Integer = GET_GLVORL_LFDNR_MAX(ue_PRI)

        Try
            _cnn.ConnectionString = AppVar.cnnStrgDBIBS
            _cmd.Connection = _cnn
            _cmd.Connection.Open()
            _cmd.CommandText = "INSERT INTO GLVORL (PRI, LFDNR, U_VERSION, FIRMA, PROGRAMM, VERFAHREN, BENUTZER, DATEN) " & _
                                "           VALUES (?,   ?,     ?,         ?,     ?,        ?,         ?,        ?)"
            _cmd.CommandType = CommandType.Text

            Dim bInsert As Boolean = False

            Do
                Try
                    _cmd.Parameters.Clear()
                    _cmd.Parameters.Add("PRI", OdbcType.Int).Value = ue_PRI
                    _cmd.Parameters.Add("LFDNR", OdbcType.Char).Value = _LFDNR
                    _cmd.Parameters.Add("U_VERSION", OdbcType.Char).Value = "!"
                    _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                    _cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = ue_PROGRAMM
                    _cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = ue_VERFAHREN
                    _cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = ue_BENUTZER
                    _cmd.Parameters.Add("DATEN", OdbcType.Char).Value = ue_DATEN

                    _cmd.ExecuteNonQuery()

                    Return True

                Catch ex As OdbcException
                    ' Only the first error of the collection decides; every other ODBC error ends
                    ' the method with False instead of retrying.
                    If ex.Errors(0).NativeError = 1 Then
                        _LFDNR = _LFDNR + 1
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                End Try
            Loop Until bInsert = True

        Catch ex As Exception
            Return False
        Finally
            ' Runs on every exit path, including each Return inside the loop, so the connection
            ' opened above is always closed.
            _cmd.Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns the next LFDNR for a priority, that is the highest existing value plus 1. When the
    ''' MAX result cannot be turned into an Integer, the handler starts at 1.
    ''' </summary>
    Public Function GET_GLVORL_LFDNR_MAX(ByVal ue_PRI As Integer) As Integer
        '___________________________________________________________________________________
        ' Holt nächste laufende Nummer aus Tabelle GLVORL

        Dim _cmd As New OdbcCommand
        Dim _iMaxSPNR As Integer
        _cmd.CommandText = "SELECT MAX(LFDNR) FROM GLVORL WHERE PRI = ? "

        _cmd.Parameters.Add("PRI", OdbcType.Numeric).Value = ue_PRI
        Try
            _iMaxSPNR = CInt(iBSVal(My_dbConnection.GET_SCALAR(_cmd))) + 1
        Catch ex As Exception
            _iMaxSPNR = 1
        End Try

        Return _iMaxSPNR

    End Function

#End Region
    '---------------------------------------------------------------------------------------------------------

    Public Sub New()
        ' Creates the shared DBCon on the DBIBS string; a failure is reported and My_dbConnection
        ' stays Nothing.
        Try
            My_dbConnection = New DBCon
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub


    ' ++++ public Funktionen ++++
    Public Function UPDATE_DATATABLE(ByRef dt As DataTable) As Boolean
        ' Writes the pending changes of a table back to the database. The table must come from a
        ' GET_DT_Adapter call, because DBCon rebuilds the INSERT, UPDATE and DELETE commands from
        ' the "CommandText" stored in its ExtendedProperties.
        Return My_dbConnection.UpdateTable_Universal(dt)
    End Function

    ''' <summary>
    ''' Queues a table for a grouped update. The order is fixed: first
    ''' UPDATE_DATATABLE_TransactBeginTransact, then this once per table, then
    ''' UPDATE_DATATABLE_TransactCommitTransact, which writes all queued tables in one transaction.
    ''' </summary>
    Public Function UPDATE_DATATABLE_TransactCommands(ByRef dt As DataTable) As Boolean
        Return My_dbConnection.UpdateTable_Universal_Transact(dt)
    End Function

    Public Function UPDATE_DATATABLE_TransactBeginTransact() As Boolean
        ' Starts a fresh set of queued tables on a new DBIBS connection, discarding anything
        ' queued earlier.
        My_dbConnection.UpdateTable_Universal_TransactBeginTransact()
    End Function

    Public Function UPDATE_DATATABLE_TransactCommitTransact() As Boolean
        ' Writes every queued table inside one transaction and commits only if all of them
        ' succeed.
        My_dbConnection.UpdateTable_Universal_TransactCommitTransact()
    End Function

    ''' <summary>
    ''' Exposes the DBCon overload that runs a statement and returns a generated key; see the
    ''' four-argument GET_DT_Adapter for the values returned by each database type.
    ''' </summary>
    Public Function GET_DT_Adapter_withID(ByRef _cmd As OdbcCommand, _
                                        ByVal TableName As String, _
                                        ByVal withSchema As Boolean, _
                                        ByVal withID As Boolean) As Integer
        Return My_dbConnection.GET_DT_Adapter(_cmd, TableName, withSchema, withID)
    End Function

    ''' <summary>
    ''' Deletes one GLEINSTELL row identified by firm, IDENT, program and user. ue_rcode is set to 0
    ''' before the work; failures are reported through GL.Fehlermeldung and leave ue_rcode at 0.
    ''' Get_DBCONNECTION already returns an opened connection, so the state check only matters if
    ''' that changes.
    ''' </summary>
    Public Sub Delete_GLEINSTELL_1SATZ(ByVal ue_FIRMA As Integer, _
                                      ByVal ue_IDENT As String, _
                                      ByVal ue_PROGRAMM As String, _
                                      ByVal ue_BENUTZER As String, _
                                      ByRef ue_rcode As Integer)

        Dim _cmd_Delete As New OdbcCommand


        Try
            ue_rcode = 0
            _cmd_Delete.Connection = Get_DBCONNECTION()
            If _cmd_Delete.Connection.State = ConnectionState.Closed Then
                _cmd_Delete.Connection.Open()
            End If

            Dim strSQL As String

            strSQL = "DELETE FROM GLEINSTELL"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & "   AND IDENT = ?"
            strSQL = strSQL & "   AND PROGRAMM = ?"
            strSQL = strSQL & "   AND BENUTZER = ?"

            _cmd_Delete.Parameters.Clear()
            ' The ":" prefix in the names has no effect on binding; values reach the four ?
            ' markers in the order added.
            _cmd_Delete.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd_Delete.Parameters.Add(":IDENT", OdbcType.VarChar).Value = ue_IDENT
            _cmd_Delete.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = ue_PROGRAMM
            _cmd_Delete.Parameters.Add(":BENUTZER", OdbcType.VarChar).Value = ue_BENUTZER

            _cmd_Delete.CommandText = strSQL
            _cmd_Delete.CommandType = CommandType.Text
            _cmd_Delete.ExecuteNonQuery()
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
            Return
        Finally
            _cmd_Delete.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills AppVar.BENUTZERNAME from ADUSER and AppVar.BEZ_FIRMA from GLFIRMA for the current user
    ''' and firm, using one connection for both reads. A missing row simply leaves the value
    ''' unchanged. On any exception LOGIN_STATUS becomes "-3" and ue_rcode -3; on success ue_rcode
    ''' is not touched.
    ''' </summary>
    Public Sub GET_ADGLDaten(ByRef ue_rcode As Integer)

        Dim _cmdGLDaten As New OdbcCommand

        Try
            _cmdGLDaten.Connection = Get_DBCONNECTION()

            Dim _drAD As OdbcDataReader
            Dim strSQL As String

            strSQL = "SELECT NAME FROM ADUSER WHERE BENUTZER = ?"
            _cmdGLDaten.Parameters.Clear()
            _cmdGLDaten.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            _cmdGLDaten.CommandText = strSQL
            _cmdGLDaten.CommandType = CommandType.Text

            _drAD = _cmdGLDaten.ExecuteReader()
            If _drAD.Read Then
                AppVar.BENUTZERNAME = RTrim(_drAD("NAME").ToString)
            End If
            ' The first reader must be closed before the same command and connection can run the
            ' second query.
            _drAD.Close()

            strSQL = "SELECT BEZ1 FROM GLFIRMA WHERE FIRMA = ?"
            _cmdGLDaten.Parameters.Clear()
            _cmdGLDaten.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            _cmdGLDaten.CommandText = strSQL
            _cmdGLDaten.CommandType = CommandType.Text
            _drAD = _cmdGLDaten.ExecuteReader()
            If _drAD.Read Then
                AppVar.BEZ_FIRMA = Trim(_drAD("BEZ1").ToString)
            End If
            _drAD.Close()
        Catch ex As Exception
            AppVar.LOGIN_STATUS = (-3).ToString
            ue_rcode = -3
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
            Return
        Finally
            If Not _cmdGLDaten Is Nothing AndAlso Not _cmdGLDaten.Connection Is Nothing Then
                _cmdGLDaten.Connection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's table with the BBKSTK rows of one firm and cost centre, setting ue_RCODE
    ''' to 0 on success and -999 on any error. With ue_VorherLoeschen False the rows are appended to
    ''' what the table already holds. Clearing is wrapped in its own Try so that a table passed as
    ''' Nothing gets past this step.
    ''' </summary>
    Public Sub GET_BBKSTK(ByVal ue_FIRMA As Integer, _
                        ByVal ue_KST As Double, _
                        ByRef ue_dtBBKSTK As DataTable, _
                        ByVal ue_VorherLoeschen As Boolean, _
                        ByRef ue_RCODE As Integer)

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            If ue_VorherLoeschen = True Then
                Try
                    ue_dtBBKSTK.Clear()
                Catch ex As Exception
                End Try
            End If

            _cmd.Connection = Get_DBCONNECTION()
            Dim strSQL As String
            strSQL = "SELECT * FROM BBKSTK"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & " AND KST = ?"

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add(":KST", OdbcType.Decimal).Value = ue_KST

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text

            _oAdp.SelectCommand = _cmd
            _oAdp.Fill(ue_dtBBKSTK)

            ue_RCODE = 0

        Catch ex As Exception
            ue_RCODE = -999
        Finally
            _cmd.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the BBSACH rows of an account in two steps: first the BBKSTK row of the cost centre
    ''' supplies GLIED, then BBSACH is queried by firm, GLIED and SACH_KTO. Example: KST 4711 whose
    ''' BBKSTK row has GLIED 3 leads to BBSACH WHERE FIRMA=f AND GLIED=3 AND SACH_KTO=k. Clearing
    ''' happens before the lookup, so a -999 result can still leave the caller's table emptied.
    ''' </summary>
    Public Sub GET_BBSACH(ByVal ue_FIRMA As Integer,
                          ByVal ue_KST As Double,
                          ByVal ue_SACHKTO As Double,
                          ByRef ue_dtBBSACH As DataTable,
                          ByVal ue_VorherLoeschen As Boolean,
                          ByRef ue_RCODE As Integer)

        ' ------------------------------------------------------------------------------

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter
        Dim _dt As New DataTable

        If ue_VorherLoeschen = True Then
            Try
                ue_dtBBSACH.Clear()
            Catch ex As Exception
            End Try
        End If

        ' The intermediate table is local and not cleared, so only rows of this lookup are in it;
        ' its return code is overwritten by the result of the second query.
        Me.GET_BBKSTK(ue_FIRMA, ue_KST, _dt, False, ue_RCODE)
        Dim strSQL As String
        Dim xGLIED As Integer

        ' AndAlso evaluates left to right: the empty-string test stops DBNull from reaching CInt.
        ' A missing row, an empty GLIED or a GLIED of 0 or below all end with -999 before BBSACH
        ' is queried.
        If Not _dt Is Nothing AndAlso _dt.Rows.Count > 0 AndAlso _dt.Rows(0)("GLIED").ToString <> "" AndAlso CInt(_dt.Rows(0)("GLIED")) > 0 Then
            xGLIED = CInt(_dt.Rows(0)("GLIED"))
        Else
            ue_RCODE = -999
            Return
        End If

        Try

            _cmd.Connection = Get_DBCONNECTION()
            strSQL = "SELECT * FROM BBSACH"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & " AND GLIED = ?"
            strSQL = strSQL & " AND SACH_KTO = ?"

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add(":GLIED", OdbcType.Int).Value = xGLIED
            _cmd.Parameters.Add(":SACH_KTO", OdbcType.Double).Value = ue_SACHKTO

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text

            _oAdp.SelectCommand = _cmd
            _oAdp.Fill(ue_dtBBSACH)

            ue_RCODE = 0

        Catch ex As Exception
            ue_RCODE = -999
        Finally
            _cmd.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the caller's table with a new "GETEXTE" table of two string columns, NR and TEXT,
    ''' so ue_dtGETEXTE must be passed ByRef for the caller to see it. Each value is right-trimmed
    ''' while copying. ue_RCODE is 0 on success and -999 on error; after an error the table may hold
    ''' the rows read so far.
    ''' </summary>
    Public Sub GET_GETEXTE_LISTE(ByVal ue_FIRMA As Integer, _
                              ByVal ue_GRP As String, _
                              ByRef ue_dtGETEXTE As DataTable, _
                              ByRef ue_RCODE As Integer)

        Dim _cmd As New OdbcCommand

        Try
            ue_dtGETEXTE = New DataTable("GETEXTE")
            ue_dtGETEXTE.Columns.Add("NR", GetType(System.String))
            ue_dtGETEXTE.Columns.Add("TEXT", GetType(System.String))

            _cmd.Connection = Get_GECONNECTION()

            Dim strSQL As String
            Dim _drGETEXTE As OdbcDataReader
            Dim _rowNew As DataRow

            strSQL = "SELECT * FROM GETEXTE"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & "   AND GRP = ?"

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add("GRP", OdbcType.Char).Value = ue_GRP
            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text

            _drGETEXTE = _cmd.ExecuteReader()
            Do While _drGETEXTE.Read
                _rowNew = ue_dtGETEXTE.NewRow
                _rowNew("NR") = RTrim(_drGETEXTE("NR").ToString)
                _rowNew("TEXT") = RTrim(_drGETEXTE("TEXT").ToString)
                ue_dtGETEXTE.Rows.Add(_rowNew)
            Loop
            _drGETEXTE.Close()

            ue_RCODE = 0
        Catch ex As Exception
            ue_RCODE = -999
        Finally
            _cmd.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one GETEXTE row on the KAIBS connection with U_VERSION fixed to '!'. An empty text
    ''' is stored as DBNull through Ist_Leer. Returns True after the insert and False after
    ''' reporting an error.
    ''' </summary>
    Public Function INSERT_GETEXTE(ByVal ue_FIRMA As Integer, _
                                 ByVal ue_GRP As String, _
                                 ByVal ue_NR As String, _
                                 ByVal ue_TEXT As String) As Boolean

        Dim _cmd As OdbcCommand = Nothing

        Try
            _cmd = New OdbcCommand
            _cmd.Connection = Get_GECONNECTION()

            If _cmd.Connection.State <> ConnectionState.Open Then
                _cmd.Connection.Open()
            End If

            _cmd.CommandText = "INSERT INTO GETEXTE (FIRMA, GRP, NR, U_VERSION, TEXT) " & _
                                      "VALUES (?, ?, ?, '!', ?)"
            _cmd.CommandType = CommandType.Text

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add("GRP", OdbcType.Char).Value = ue_GRP
            _cmd.Parameters.Add("NR", OdbcType.Char).Value = ue_NR
            _cmd.Parameters.Add("TEXT", OdbcType.VarChar).Value = Ist_Leer(ue_TEXT, "")

            _cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
            Return False
        Finally
            If Not _cmd Is Nothing Then
                _cmd.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sub form of GET_FISACH that fills a caller-supplied table with the FISACH rows of one
    ''' account. Unlike the functions of the same name it has no GRP filter, so rows of every group
    ''' for that account are returned. Return codes follow GET_BBKSTK: 0 or -999.
    ''' </summary>
    Public Sub GET_FISACH(ByVal ue_FIRMA As Integer, _
                        ByVal ue_KTO As Double, _
                        ByRef ue_dtFISACH As DataTable, _
                        ByVal ue_VorherLoeschen As Boolean, _
                        ByRef ue_RCODE As Integer)

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            If ue_VorherLoeschen = True Then
                Try
                    ue_dtFISACH.Clear()
                Catch ex As Exception
                End Try
            End If

            _cmd.Connection = Get_DBCONNECTION()
            Dim strSQL As String

            strSQL = "SELECT * FROM FISACH"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & " AND KTO = ?"

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add(":KTO", OdbcType.Decimal).Value = ue_KTO

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text

            _oAdp.SelectCommand = _cmd
            _oAdp.Fill(ue_dtFISACH)

            ue_RCODE = 0

        Catch ex As Exception
            ue_RCODE = -999
        Finally
            _cmd.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's table with GLEINSTELL rows. Each of IDENT, PROGRAMM and BENUTZER is
    ''' compared with LIKE when it contains a % and with = otherwise. Example: IDENT "DRUCK%" and
    ''' PROGRAMM "FI01" give IDENT LIKE ? and PROGRAMM = ?. Only the rows are cleared, so existing
    ''' columns stay and Fill adds any missing ones.
    ''' </summary>
    Public Sub GET_GLEINSTELL(ByVal ue_FIRMA As Integer, _
                            ByVal ue_IDENT As String, _
                            ByVal ue_PROGRAMM As String, _
                            ByVal ue_BENUTZER As String, _
                            ByRef ue_dtGLEINSTELL As DataTable, _
                            ByRef ue_RCODE As Integer)

        Dim _cmd As OdbcCommand = Nothing
        Dim _oAdp As OdbcDataAdapter = Nothing
        Dim strSQL As String = ""
        Try
            Try
                ue_dtGLEINSTELL.Rows.Clear()
            Catch ex As Exception
            End Try

            _cmd = New OdbcCommand
            _cmd.Connection = Get_DBCONNECTION()

            strSQL = "SELECT * FROM GLEINSTELL"
            strSQL = strSQL & " WHERE FIRMA = ?"

            If ue_IDENT.Contains("%") Then
                strSQL = strSQL & " AND IDENT LIKE ?"
            Else
                strSQL = strSQL & " AND IDENT = ?"
            End If

            If ue_PROGRAMM.Contains("%") Then
                strSQL = strSQL & " AND PROGRAMM LIKE ?"
            Else
                strSQL = strSQL & " AND PROGRAMM = ?"
            End If

            If ue_BENUTZER.Contains("%") Then
                strSQL = strSQL & " AND BENUTZER LIKE ?"
            Else
                strSQL = strSQL & " AND BENUTZER = ?"
            End If

            ' The four values are always added in clause order, which matches the markers
            ' whichever operator was chosen for each field.
            _cmd.Parameters.Clear()
            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add("IDENT", OdbcType.VarChar).Value = ue_IDENT
            _cmd.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = ue_PROGRAMM
            _cmd.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = ue_BENUTZER

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text

            _oAdp = New OdbcDataAdapter(_cmd)
            _oAdp.Fill(ue_dtGLEINSTELL)

            ue_RCODE = 0
        Catch ex As Exception
            ue_RCODE = -999
        Finally
            ' Cleanup checks each object for Nothing because the Try may fail before the adapter
            ' or the command exists; unlike the other readers, the connection is also disposed
            ' here.
            If Not _oAdp Is Nothing Then
                _oAdp.Dispose()
            End If
            If Not _cmd Is Nothing Then
                If Not _cmd.Connection Is Nothing Then
                    If _cmd.Connection.State = ConnectionState.Open Then
                        _cmd.Connection.Close()
                    End If
                    _cmd.Connection.Dispose()
                End If
                _cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Variant where only IDENT can be a pattern and the caller says so with ue_IDENT_Like instead
    ''' of relying on a % in the value; PROGRAMM and BENUTZER are always matched exactly.
    ''' </summary>
    Public Sub GET_GLEINSTELL(ByVal ue_FIRMA As Integer, _
                            ByVal ue_IDENT As String, _
                            ByVal ue_IDENT_Like As Boolean, _
                            ByVal ue_PROGRAMM As String, _
                            ByVal ue_BENUTZER As String, _
                            ByRef ue_dtGLEINSTELL As DataTable, _
                            ByRef ue_RCODE As Integer)

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            Try
                ue_dtGLEINSTELL.Clear()
            Catch ex As Exception
            End Try

            _cmd.Connection = Get_DBCONNECTION()
            Dim strSQL As String

            strSQL = "SELECT * FROM GLEINSTELL"
            strSQL = strSQL & " WHERE FIRMA = ?"

            If ue_IDENT_Like = True Then
                strSQL = strSQL & " AND IDENT LIKE ?"
            Else
                strSQL = strSQL & " AND IDENT = ?"
            End If

            strSQL = strSQL & " AND PROGRAMM = ?"
            strSQL = strSQL & " AND BENUTZER = ?"

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add(":IDENT", OdbcType.VarChar).Value = ue_IDENT
            _cmd.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = ue_PROGRAMM
            _cmd.Parameters.Add(":BENUTZER", OdbcType.VarChar).Value = ue_BENUTZER

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text

            _oAdp.SelectCommand = _cmd
            _oAdp.Fill(ue_dtGLEINSTELL)

            ue_RCODE = 0
        Catch ex As Exception
            ue_RCODE = -999
        Finally
            _cmd.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's table with NR and TEXT of BBTEXTE for a firm and group, sorted by text
    ''' and then number. Errors are swallowed, so an empty table is the only sign of failure.
    ''' </summary>
    Public Sub Liste_BBTEXTE(ByVal ue_FIRMA As Integer, _
                           ByVal ue_GRP As Integer, _
                           ByRef ue_dtBBTEXTE As DataTable)
        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            ue_dtBBTEXTE.Rows.Clear()
        Catch ex As Exception

        End Try

        Dim strSQL As String

        Try
            _cmd.Connection = Get_DBCONNECTION()

            strSQL = "SELECT NR,TEXT FROM BBTEXTE"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & "   AND GRP = ?"
            strSQL = strSQL & " ORDER BY TEXT asc, NR asc"

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text

            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
            _cmd.Parameters.Add(":GRP", OdbcType.Int).Value = ue_GRP

            _oAdp.SelectCommand = _cmd
            _oAdp.Fill(ue_dtBBTEXTE)

            For Each row As DataRow In ue_dtBBTEXTE.Rows
                row("NR") = RTrim(row("NR").ToString)
                row("TEXT") = RTrim(row("TEXT").ToString)
            Next
            ' The values were trimmed in place, which marks every row as Modified; AcceptChanges
            ' resets them so a later update of this table does not write the trimmed values back.
            ue_dtBBTEXTE.AcceptChanges()

        Catch ex As Exception
        Finally
            _cmd.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds an empty table "StrukturBBKSTK" with the BBKSTK column layout to AppVar.dsiBS, plus a
    ''' Boolean column XFEHLT defaulting to True. The method always returns True. On a second call
    ''' XFEHLT already exists and the resulting exception is swallowed.
    ''' </summary>
    Public Function StrukturBBKSTK() As Boolean

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            _cmd.Connection = Get_DBCONNECTION()

            _cmd.CommandText = "SELECT * FROM BBKSTK"
            _cmd.CommandType = CommandType.Text
            _oAdp.SelectCommand = _cmd

            _oAdp.FillSchema(AppVar.dsiBS, SchemaType.Source, "StrukturBBKSTK")
            AppVar.dsiBS.Tables("StrukturBBKSTK").Columns.Add("XFEHLT", GetType(System.Boolean))
            AppVar.dsiBS.Tables("StrukturBBKSTK").Columns("XFEHLT").DefaultValue = True
        Catch ex As Exception
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same template for FIPERS; SucheFIPERS relies on the XFEHLT default to mark rows that were
    ''' not found in the database.
    ''' </summary>
    Public Function StrukturFIPERS() As Boolean

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            _cmd.Connection = Get_DBCONNECTION()

            _cmd.CommandText = "SELECT * FROM FIPERS"
            _cmd.CommandType = CommandType.Text
            _oAdp.SelectCommand = _cmd

            _oAdp.FillSchema(AppVar.dsiBS, SchemaType.Source, "StrukturFIPERS")
            AppVar.dsiBS.Tables("StrukturFIPERS").Columns.Add("XFEHLT", GetType(System.Boolean))
            AppVar.dsiBS.Tables("StrukturFIPERS").Columns("XFEHLT").DefaultValue = True
        Catch ex As Exception

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same template for FISACH in AppVar.dsiBS.
    ''' </summary>
    Public Function StrukturFISACH() As Boolean

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            _cmd.Connection = Get_DBCONNECTION()

            _cmd.CommandText = "SELECT * FROM FISACH"
            _cmd.CommandType = CommandType.Text
            _oAdp.SelectCommand = _cmd

            _oAdp.FillSchema(AppVar.dsiBS, SchemaType.Source, "StrukturFISACH")
            AppVar.dsiBS.Tables("StrukturFISACH").Columns.Add("XFEHLT", GetType(System.Boolean))
            AppVar.dsiBS.Tables("StrukturFISACH").Columns("XFEHLT").DefaultValue = True
        Catch ex As Exception
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same template for GLADRES in AppVar.dsiBS.
    ''' </summary>
    Public Function StrukturGLADRES() As Boolean

        Dim _cmd As New OdbcCommand
        Dim _oAdp As New OdbcDataAdapter

        Try
            _cmd.Connection = Get_DBCONNECTION()

            _cmd.CommandText = "SELECT * FROM GLADRES"
            _cmd.CommandType = CommandType.Text
            _oAdp.SelectCommand = _cmd

            _oAdp.FillSchema(AppVar.dsiBS, SchemaType.Source, "StrukturGLADRES")
            AppVar.dsiBS.Tables("StrukturGLADRES").Columns.Add("XFEHLT", GetType(System.Boolean))
            AppVar.dsiBS.Tables("StrukturGLADRES").Columns("XFEHLT").DefaultValue = True
        Catch ex As Exception

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Finds a FIPERS row through a caching DataView and fetches it from the database only on a
    ''' miss. The filter is built from the values, for example "FIRMA=1 AND KTOA='D' AND KTO=10000".
    ''' On a miss a new row with these keys is added first, then filled from FIPERS if found. A key
    ''' missing in the database keeps XFEHLT at its default and is served from the cache on later
    ''' calls.
    ''' </summary>
    Public Function SucheFIPERS(ByVal ue_FIRMA As Integer, _
                              ByVal ue_KTOA As String, _
                              ByVal ue_KTO As Decimal, _
                              ByRef ue_dvSuchFIPERS As DataView) As DataRow

        Dim _cmd As New OdbcCommand
        Dim _dr As OdbcDataReader

        ue_dvSuchFIPERS.RowFilter = "FIRMA=" & ue_FIRMA.ToString & " AND KTOA='" & ue_KTOA & "' AND KTO=" & ue_KTO.ToString

        If ue_dvSuchFIPERS.Count = 0 Then
            Dim _rowNew As DataRow
            _rowNew = ue_dvSuchFIPERS.Table.NewRow

            _rowNew("FIRMA") = ue_FIRMA
            _rowNew("KTOA") = ue_KTOA
            _rowNew("KTO") = ue_KTO
            ' The row is added before the read, so it already matches the view's filter and
            ' becomes its first item even when the database returns nothing.
            ue_dvSuchFIPERS.Table.Rows.Add(_rowNew)

            Try
                _cmd.Connection = Get_DBCONNECTION()
                If _cmd.Connection.State <> ConnectionState.Open Then
                    _cmd.Connection.Open()
                End If

                _cmd.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? " & _
                                    "  AND KTOA = ? " & _
                                    "  AND KTO = ?"
                _cmd.CommandType = CommandType.Text

                _cmd.Parameters.Clear()
                _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                _cmd.Parameters.Add("KTOA", OdbcType.Char).Value = ue_KTOA
                _cmd.Parameters.Add("KTO", OdbcType.Decimal).Value = ue_KTO

                _dr = _cmd.ExecuteReader

                If _dr.Read Then
                    ' XFEHLT is cleared only when the database row exists; the view's table is
                    ' expected to be built like StrukturFIPERS so that this column is present.
                    _rowNew("XFEHLT") = False
                    For Each _col As DataColumn In ue_dvSuchFIPERS.Table.Columns
                        Try
                            ' Values are copied by column name as strings, leaving the DataColumn
                            ' to convert them; columns absent from the reader, such as XFEHLT,
                            ' throw and are skipped by the empty Catch.
                            _rowNew(_col.ColumnName) = _dr(_col.ColumnName).ToString
                        Catch ex As Exception

                        End Try
                    Next
                End If

                _dr.Close()
            Catch ex As Exception
            Finally
                _cmd.Connection.Close()
            End Try
        End If

        ' After a miss the view holds the newly added row; after a hit it holds the cached one, so
        ' Item(0) exists either way.
        Return ue_dvSuchFIPERS.Item(0).Row

    End Function

    ''' <summary>
    ''' Writes the changed rows of a GLEINSTELL table: Modified rows update DATEN under the four key
    ''' columns, Added rows are inserted. A row in any other state ends the Sub at that point, so
    ''' rows after it are not processed. Rows are written one by one without a transaction, and row
    ''' states are not reset here.
    ''' </summary>
    Public Sub Update_GLEINSTELL(ByRef ue_dtGLEINSTELL As DataTable, ByRef ue_rcode As Integer)

        Dim _cmd As New OdbcCommand
        Dim strSQL As String

        Try
            ue_rcode = 0

            _cmd.Connection = Get_DBCONNECTION()
            If _cmd.Connection.State <> ConnectionState.Open Then
                _cmd.Connection.Open()
            End If

            ' Each row rebuilds both the command text and the parameter list, so one command
            ' object can alternate between UPDATE and INSERT.
            For Each row As DataRow In ue_dtGLEINSTELL.Rows
                If row.RowState = DataRowState.Modified Then
                    strSQL = "UPDATE GLEINSTELL SET"
                    strSQL = strSQL & " DATEN = ?"
                    strSQL = strSQL & " WHERE FIRMA = ?"
                    strSQL = strSQL & " AND IDENT = ?"
                    strSQL = strSQL & " AND PROGRAMM = ?"
                    strSQL = strSQL & " AND BENUTZER = ?"
                    _cmd.CommandText = strSQL
                    _cmd.CommandType = CommandType.Text
                    _cmd.Parameters.Clear()
                    _cmd.Parameters.Add(":DATEN", OdbcType.VarChar).Value = Ist_Leer(row("DATEN").ToString, "")
                    _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = CInt(row("FIRMA"))
                    _cmd.Parameters.Add(":IDENT", OdbcType.VarChar).Value = row("IDENT").ToString
                    _cmd.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = row("PROGRAMM").ToString
                    _cmd.Parameters.Add(":BENUTZER", OdbcType.VarChar).Value = row("BENUTZER").ToString
                ElseIf row.RowState = DataRowState.Added Then
                    strSQL = "INSERT INTO GLEINSTELL (FIRMA, IDENT, PROGRAMM, BENUTZER, DATEN) VALUES ("
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " ?)"
                    _cmd.CommandText = strSQL
                    _cmd.CommandType = CommandType.Text
                    _cmd.Parameters.Clear()
                    _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = CInt(row("FIRMA"))
                    _cmd.Parameters.Add(":IDENT", OdbcType.VarChar).Value = row("IDENT").ToString
                    _cmd.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = row("PROGRAMM").ToString
                    _cmd.Parameters.Add(":BENUTZER", OdbcType.VarChar).Value = row("BENUTZER").ToString
                    _cmd.Parameters.Add(":DATEN", OdbcType.VarChar).Value = Ist_Leer(row("DATEN").ToString, "")
                Else
                    Exit Sub
                End If
                _cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            ue_rcode = -1
        Finally
            _cmd.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Stores DATEN for one GLEINSTELL key: a COUNT(*) over the four key columns decides between
    ''' INSERT and UPDATE. Example: XANZ 0 leads to INSERT; 1 or more leads to UPDATE. ue_rcode is 0
    ''' on success and -1 on error.
    ''' </summary>
    Public Sub Update_GLEINSTELL_1SATZ(ByVal ue_FIRMA As Integer, _
                                     ByVal ue_IDENT As String, _
                                      ByVal ue_PROGRAMM As String, _
                                      ByVal ue_BENUTZER As String, _
                                       ByVal ue_DATEN As String, _
                                      ByRef ue_rcode As Integer)

        Dim _iCMD As New OdbcCommand

        Try
            ue_rcode = 0

            _iCMD.Connection = Get_DBCONNECTION()

            Dim strSQL As String
            strSQL = "select COUNT(*) AS XANZ FROM GLEINSTELL"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & "   AND IDENT = ?"
            strSQL = strSQL & "   AND PROGRAMM = ?"
            strSQL = strSQL & "   AND BENUTZER = ?"

            _iCMD.CommandText = strSQL
            _iCMD.CommandType = CommandType.Text
            _iCMD.Parameters.Clear()
            _iCMD.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
            _iCMD.Parameters.Add(":IDENT", OdbcType.VarChar).Value = ue_IDENT
            _iCMD.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = ue_PROGRAMM
            _iCMD.Parameters.Add(":BENUTZER", OdbcType.VarChar).Value = ue_BENUTZER

            Dim _drGLEINSTELL As OdbcDataReader
            Dim bNEW As Boolean

            _drGLEINSTELL = _iCMD.ExecuteReader()
            ' A missing result row or a count of 0 both count as new.
            If _drGLEINSTELL.Read AndAlso CInt(_drGLEINSTELL("XANZ")) > 0 Then
                bNEW = False
            Else
                bNEW = True
            End If
            _drGLEINSTELL.Close()

            If bNEW = True Then
                'Insert
                strSQL = "INSERT INTO GLEINSTELL (FIRMA, IDENT, PROGRAMM, BENUTZER, DATEN)"
                strSQL = strSQL & " VALUES (?, ?, ?, ?, ?)"

                _iCMD.Parameters.Clear()
                _iCMD.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
                _iCMD.Parameters.Add(":IDENT", OdbcType.VarChar).Value = ue_IDENT
                _iCMD.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = ue_PROGRAMM
                _iCMD.Parameters.Add(":BENUTZER", OdbcType.VarChar).Value = ue_BENUTZER
                _iCMD.Parameters.Add(":DATEN", OdbcType.VarChar).Value = ue_DATEN

                _iCMD.CommandText = strSQL
                _iCMD.CommandType = CommandType.Text
            Else
                'Update
                strSQL = "UPDATE GLEINSTELL SET"
                strSQL = strSQL & " DATEN = ?"
                strSQL = strSQL & " WHERE FIRMA = ?"
                strSQL = strSQL & "   AND IDENT = ?"
                strSQL = strSQL & "   AND PROGRAMM = ?"
                strSQL = strSQL & "   AND BENUTZER = ?"

                _iCMD.Parameters.Clear()
                _iCMD.Parameters.Add(":DATEN", OdbcType.VarChar).Value = ue_DATEN
                _iCMD.Parameters.Add(":FIRMA", OdbcType.Int).Value = ue_FIRMA
                _iCMD.Parameters.Add(":IDENT", OdbcType.VarChar).Value = ue_IDENT
                _iCMD.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = ue_PROGRAMM
                _iCMD.Parameters.Add(":BENUTZER", OdbcType.VarChar).Value = ue_BENUTZER

                _iCMD.CommandText = strSQL
                _iCMD.CommandType = CommandType.Text
            End If
            _iCMD.ExecuteNonQuery()
        Catch ex As Exception
            ue_rcode = -1
        Finally
            _iCMD.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' FISTAMM counterpart of Update_GLEINSTELL, keyed by firm, IDENT, SO_NR and user; inserted
    ''' rows get U_VERSION '!'. The same rule applies: a row that is neither Modified nor Added ends
    ''' the Sub.
    ''' </summary>
    Public Sub Update_FISTAMM(ByRef ue_dtFISTAMM As DataTable, ByRef ue_rcode As Integer)

        Dim _cmd As New OdbcCommand
        Dim strSQL As String

        Try
            ue_rcode = 0

            _cmd.Connection = Get_DBCONNECTION()
            If _cmd.Connection.State <> ConnectionState.Open Then
                _cmd.Connection.Open()
            End If

            For Each row As DataRow In ue_dtFISTAMM.Rows
                If row.RowState = DataRowState.Modified Then
                    strSQL = "UPDATE FISTAMM SET"
                    strSQL = strSQL & " DATEN = ?"
                    strSQL = strSQL & " WHERE FIRMA = ?"
                    strSQL = strSQL & " AND IDENT = ?"
                    strSQL = strSQL & " AND SO_NR = ?"
                    strSQL = strSQL & " AND BENUTZER = ?"
                    _cmd.CommandText = strSQL
                    _cmd.CommandType = CommandType.Text
                    _cmd.Parameters.Clear()
                    _cmd.Parameters.Add(":DATEN", OdbcType.Char).Value = Ist_Leer(row("DATEN").ToString, "")
                    _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = CInt(row("FIRMA"))
                    _cmd.Parameters.Add(":IDENT", OdbcType.Char).Value = row("IDENT").ToString
                    _cmd.Parameters.Add(":SO_NR", OdbcType.Char).Value = row("SO_NR").ToString
                    _cmd.Parameters.Add(":BENUTZER", OdbcType.Char).Value = row("BENUTZER").ToString
                ElseIf row.RowState = DataRowState.Added Then
                    strSQL = "INSERT INTO FISTAMM (FIRMA, IDENT, SO_NR, BENUTZER, U_VERSION, DATEN) VALUES ("
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " ?,"
                    strSQL = strSQL & " '!',"
                    strSQL = strSQL & " ?)"
                    _cmd.CommandText = strSQL
                    _cmd.CommandType = CommandType.Text
                    _cmd.Parameters.Clear()
                    _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = CInt(row("FIRMA"))
                    _cmd.Parameters.Add(":IDENT", OdbcType.Char).Value = row("IDENT").ToString
                    _cmd.Parameters.Add(":SO_NR", OdbcType.Char).Value = row("SO_NR").ToString
                    _cmd.Parameters.Add(":BENUTZER", OdbcType.Char).Value = row("BENUTZER").ToString
                    _cmd.Parameters.Add(":DATEN", OdbcType.Char).Value = Ist_Leer(row("DATEN").ToString, "")
                Else
                    Exit Sub
                End If
                _cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            ue_rcode = -1
        Finally
            _cmd.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reserves a new FI print number in DRKOPF and creates an empty spool file for it. The number
    ''' is the highest SPNR of the firm plus 1, added to the incoming ue_spnr. Example: firm 7,
    ''' highest SPNR 41, ue_spnr 0 gives 42 and the file PfadDruckDir\FA007\FI0042.L. The header is
    ''' inserted with OK "F" until DruckDateiOK marks it done.
    ''' </summary>
    Public Sub DruckDateiNeu(ByRef ue_spnr As Integer, ByVal ue_BEZNR As String, ByRef ue_rcode As Integer)

        ' A local AppVariable supplies FIRMA, BENUTZER and PfadDruckDir here rather than the class
        ' field.
        Dim _AppVar As New AppVariable
        Dim _cmd As New OdbcCommand
        Dim _drDRKOPF As OdbcDataReader

        ue_rcode = 0

        Try
            _cmd.Connection = Get_DBCONNECTION()

            Dim strSQL As String
            strSQL = "SELECT MAX(SPNR) as XMAX FROM DRKOPF"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & " AND VERFAHREN = ?"

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text
            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = _AppVar.FIRMA
            _cmd.Parameters.Add(":VERFAHREN", OdbcType.Char).Value = "FI"

            _drDRKOPF = _cmd.ExecuteReader()
            If _drDRKOPF.Read Then
                ue_spnr = ue_spnr + (CInt(_drDRKOPF("XMAX")) + 1)
            Else
                ue_spnr = 1
            End If
            _drDRKOPF.Close()

            strSQL = "INSERT INTO DRKOPF (FIRMA, VERFAHREN, SPNR, U_VERSION, BEZNR, BENUTZER, F_TYP, OK, BEGINN) VALUES ("
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?,"
            strSQL = strSQL & " ?)"
            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text
            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = _AppVar.FIRMA
            _cmd.Parameters.Add(":VERFAHREN", OdbcType.Char).Value = "FI"
            ' 0 is only a placeholder; the real number is set by name just before the insert.
            _cmd.Parameters.Add(":SPNR", OdbcType.Int).Value = 0
            _cmd.Parameters.Add(":U_VERSION", OdbcType.Char).Value = "!"
            _cmd.Parameters.Add(":BEZNR", OdbcType.Char).Value = ue_BEZNR
            _cmd.Parameters.Add(":BENUTZER", OdbcType.Char).Value = _AppVar.BENUTZER
            _cmd.Parameters.Add(":F_TYP", OdbcType.Char).Value = "L"
            _cmd.Parameters.Add(":OK", OdbcType.Char).Value = "F"
            _cmd.Parameters.Add(":BEGINN", OdbcType.DateTime).Value = Now()


            Dim bInsert As Boolean = False

            Try
                _cmd.Parameters(":SPNR").Value = ue_spnr
                _cmd.ExecuteNonQuery()
                bInsert = True
            Catch ex As OdbcException
                ' Native error 1 raises ue_spnr by one but the insert is not repeated; any other
                ' ODBC error sets ue_rcode to -2, a non-ODBC error to -3.
                If ex.Errors(0).NativeError = 1 Then
                    ue_spnr = ue_spnr + 1
                    bInsert = False
                Else
                    ue_rcode = -2
                End If
            Catch ex As Exception
                ue_rcode = -3
                bInsert = True
            End Try

            ' The file is created or truncated to empty for whatever ue_spnr holds now; Format
            ' with "000" and "0000" pads the firm and the number with leading zeros. Failure here
            ' sets -1.
            Try
                My.Computer.FileSystem.WriteAllText _
                    (_AppVar.PfadDruckDir & _
                    "\FA" & Format(_AppVar.FIRMA, "000") & _
                    "\FI" & Format(ue_spnr, "0000") & _
                    ".L", "", False)
            Catch ex As Exception
                ue_rcode = -1
                Return
            End Try

        Catch ex As Exception
            ue_rcode = -4
        Finally
            If _cmd.Connection.State = ConnectionState.Open Then
                _cmd.Connection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Completes a print job started by DruckDateiNeu and must receive the ue_spnr it returned. The
    ''' DataSet is written with its schema as XML to the same .L path, replacing the empty file, and
    ''' then the DRKOPF header is set to OK "T" with the end time. If writing fails, the header
    ''' stays "F" and ue_rcode is -9.
    ''' </summary>
    Public Sub DruckDateiOK(ByRef ue_spnr As Integer, ByVal ue_dsDruck As DataSet, ByRef ue_rcode As Integer)

        Dim _AppVar As New AppVariable
        Dim _cmd As New OdbcCommand

        ue_rcode = 0
        Try
            _cmd.Connection = Get_DBCONNECTION()
            ue_dsDruck.WriteXml(_AppVar.PfadDruckDir & _
                                "\FA" & Format(_AppVar.FIRMA, "000") & _
                                "\FI" & Format(ue_spnr, "0000") & _
                                ".L", XmlWriteMode.WriteSchema)

            Dim strSQL As String

            strSQL = "UPDATE DRKOPF"
            strSQL = strSQL & " SET OK = ?,"
            strSQL = strSQL & " ENDE = ?"
            strSQL = strSQL & " WHERE FIRMA = ?"
            strSQL = strSQL & " AND VERFAHREN = ?"
            strSQL = strSQL & " AND SPNR = ?"

            _cmd.CommandText = strSQL
            _cmd.CommandType = CommandType.Text
            _cmd.Parameters.Clear()
            _cmd.Parameters.Add(":OK", OdbcType.Char).Value = "T"
            _cmd.Parameters.Add(":ENDE", OdbcType.DateTime).Value = Now()
            _cmd.Parameters.Add(":FIRMA", OdbcType.Int).Value = _AppVar.FIRMA
            _cmd.Parameters.Add(":VERFAHREN", OdbcType.Char).Value = "FI"
            _cmd.Parameters.Add(":SPNR", OdbcType.Int).Value = ue_spnr
            _cmd.ExecuteNonQuery()

        Catch ex As Exception
            ue_rcode = -9
        Finally
            If _cmd.Connection.State = ConnectionState.Open Then
                _cmd.Connection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns a connection on the DBIBS string that is already open; the caller must close it,
    ''' which the methods above do in Finally.
    ''' </summary>
    Private Function Get_DBCONNECTION() As OdbcConnection

        Dim _cmd As New OdbcConnection
        _cmd.ConnectionString = AppVar.cnnStrgDBIBS
        _cmd.Open()
        Return _cmd

    End Function

    ''' <summary>
    ''' Same as Get_DBCONNECTION but on cnnStrgKAIBS, the string DBCon("GEIBS") uses for the GE*
    ''' tables.
    ''' </summary>
    Private Function Get_GECONNECTION() As OdbcConnection

        Dim _cmd As New OdbcConnection
        _cmd.ConnectionString = AppVar.cnnStrgKAIBS
        _cmd.Open()
        Return _cmd

    End Function

    ''' <summary>
    ''' Maps empty input to a database value: ("", "") gives DBNull.Value, ("", "X") gives "X",
    ''' ("ab", "") gives "ab". VB string comparison treats Nothing as "", so Nothing also becomes
    ''' DBNull or the default.
    ''' </summary>
    Private Function Ist_Leer(ByVal ue_WERT As String, ByVal ue_Default As String) As Object

        If ue_WERT = "" Then
            If ue_Default = "" Then
                Return DBNull.Value
            Else
                Return ue_Default
            End If
        Else
            Return ue_WERT
        End If

    End Function

#Region " Las_DBCon_Pool_Class "

    ''' <summary>
    ''' Helper that runs commands for DB_Zugriff. It keeps one connection object, one DataAdapter
    ''' and one scratch DataSet that each call reconfigures, so calls on the same instance must not
    ''' overlap. Query results carry their SQL text and parameters in ExtendedProperties, which the
    ''' update methods later reuse. A separate set of fields holds the connection, adapters and
    ''' tables of a grouped transactional update.
    ''' </summary>
    Private Class DBCon

        Private AppVar As New AppVariable
        ''' <summary>
        ''' Connection for the adapter-based methods; despite its name it points to KAIBS when the
        ''' instance was built with "GEIBS".
        ''' </summary>
        Private m_cnnDBIBS As New OdbcConnection
        ''' <summary>
        ''' Shared adapter: SelectCommand and MissingSchemaAction are overwritten by every query,
        ''' and UpdateTable_Universal builds its command builder on it.
        ''' </summary>
        Private m_DataAdapter As New OdbcDataAdapter
        ''' <summary>
        ''' Scratch DataSet that the methods returning numbers or schemas clear or replace before
        ''' each use, so Tables(0) is always the latest result.
        ''' </summary>
        Private m_dsPGM As New DataSet

        'Variables for Transactions
        Private m_TransOCnn As OdbcConnection 'Transaction connection
        ''' <summary>
        ''' Transaction opened only at commit time on m_TransOCnn, so queued adapters do not hold it
        ''' while tables are being added.
        ''' </summary>
        Private m_TransOTR As OdbcTransaction 'Transaction auf Connection
        ''' <summary>
        ''' Single select command shared by every queued adapter; its CommandText is overwritten
        ''' with each table's query before that table's commands are built.
        ''' </summary>
        Private m_TransOCmd As OdbcCommand 'Kommando
        Private m_TransODA As OdbcDataAdapter 'Transaction Adapter
        ''' <summary>
        ''' Parallel lists: the adapter at index i writes back the table at index i of m_TransArrDt.
        ''' </summary>
        Private m_TransArrODA As Collections.Generic.List(Of OdbcDataAdapter)
        Private m_TransArrDt As Collections.Generic.List(Of DataTable)

        Public Sub New()
            m_cnnDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
        End Sub

        ''' <summary>
        ''' Only the exact value "GEIBS" selects cnnStrgKAIBS; every other value, including "DBIBS",
        ''' uses cnnStrgDBIBS.
        ''' </summary>
        Public Sub New(ByVal TableSpace_DBUSER As String)
            Select Case TableSpace_DBUSER
                Case "GEIBS"
                    m_cnnDBIBS.ConnectionString = AppVar.cnnStrgKAIBS
                Case Else
                    m_cnnDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            End Select
        End Sub

        ''' <summary>
        ''' Fills a new DataSet from a SQL string on its own DBIBS connection, whatever connection
        ''' string this instance was built with. Fill opens and closes the closed connection by
        ''' itself. The query text is stored on the first table; errors are reported and yield
        ''' Nothing.
        ''' </summary>
        Public Function GET_DS(ByVal query As String, _
                             ByVal TableName As String) As DataSet
            ' ------------------------------------------------------------------------------
            Dim ds As New DataSet
            Dim cmd As New OdbcCommand

            Try
                Dim da As New OdbcDataAdapter
                Dim cnn As New OdbcConnection
                cnn.ConnectionString = AppVar.cnnStrgDBIBS
                cmd.Connection = cnn
                cmd.CommandText = query
                cmd.CommandType = CommandType.Text
                da.SelectCommand = cmd
                da.Fill(ds, TableName)
                ds.Tables(0).ExtendedProperties.Add("CommandText", cmd.CommandText)
                Return ds
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return Nothing
            End Try

            Return ds
        End Function

        ''' <summary>
        ''' Main query path: fills a new table through the shared adapter and connection, which Fill
        ''' opens and closes when closed. withSchema True uses AddWithKey so the primary key is
        ''' loaded for later updates. The SQL text is stored as "CommandText" and each parameter
        ''' object as "Par0", "Par1" and so on, for example two parameters give the keys
        ''' CommandText, Par0 and Par1. Errors are reported and yield an empty table.
        ''' </summary>
        Public Function GET_DT_Adapter(ByRef _cmd As OdbcCommand, ByVal TableName As String, ByVal withSchema As Boolean) As DataTable
            Dim _dt As DataTable
            Dim _par As System.Data.Odbc.OdbcParameter
            Try
                _dt = New DataTable
                _cmd.Connection = m_cnnDBIBS
                _cmd.CommandType = CommandType.Text
                m_DataAdapter.SelectCommand = _cmd
                If withSchema Then
                    m_DataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
                Else
                    m_DataAdapter.MissingSchemaAction = MissingSchemaAction.Add
                End If
                m_DataAdapter.Fill(_dt)
                _dt.TableName = TableName
                _dt.ExtendedProperties.Add("CommandText", _cmd.CommandText)
                Dim nPar As Integer = 0
                For Each _par In _cmd.Parameters
                    _dt.ExtendedProperties.Add("Par" & nPar.ToString, _par)
                    nPar += 1
                Next
                Return _dt
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return New DataTable
            End Try
        End Function

        Public Function GET_DT_Adapter(ByRef _cmd As OdbcCommand, ByVal TableName As String, ByVal withSchema As Boolean, ByVal withID As Boolean) As Integer
            '___________________________________________________________________________________

            m_dsPGM.Tables.Clear()
            Try
                _cmd.Connection = m_cnnDBIBS
                _cmd.CommandType = CommandType.Text
                If withSchema Then
                    m_DataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
                Else
                    m_DataAdapter.MissingSchemaAction = MissingSchemaAction.Add
                End If

                If _cmd.Connection.State <> ConnectionState.Open Then
                    _cmd.Connection.Open()
                End If
                If AppVar.DBIBS_DBTYP = "MSS" Then
                    Try
                        If withID Then
                            ' The identity is read from the alias column Identity_ID_ADR of the
                            ' result table named after TableName.
                            _cmd.CommandText = _cmd.CommandText & " ;SELECT @@IDENTITY AS 'Identity_ID_ADR'"
                            m_DataAdapter.SelectCommand = _cmd
                            m_DataAdapter.Fill(m_dsPGM, TableName)
                            Return CInt(m_dsPGM.Tables(TableName).Rows(0).Item("Identity_ID_ADR"))
                        Else
                            m_DataAdapter.SelectCommand = _cmd
                            m_DataAdapter.Fill(m_dsPGM, TableName)
                            Return -1
                        End If
                    Catch ex As Exception
                        Return -1
                    End Try
                Else
                    _cmd.ExecuteNonQuery()
                    If withID Then
                        'Hole vom Sequencewert den Current
                        Try
                            ' currval only works after nextval was used in the same session; if it
                            ' fails, nextval is read instead, which returns a new sequence value.
                            _cmd.CommandText = " SELECT " & TableName & "S1.currval from dual"
                            m_DataAdapter.SelectCommand = _cmd
                            m_DataAdapter.Fill(m_dsPGM, TableName)
                        Catch ex As Exception
                            'Wenn der Currentwert nicht geholt werden kann, nehmen wir notfalls den nextvalue
                            _cmd.CommandText = " SELECT " & TableName & "S1.nextval from dual"
                            m_DataAdapter.SelectCommand = _cmd
                            m_DataAdapter.Fill(m_dsPGM, TableName)
                        End Try
                    End If
                    _cmd.Connection.Close()

                    ' No table means withID was False, so no key is available and -1 is returned.
                    If m_dsPGM.Tables.Count = 0 Then Return -1
                    Return CInt(m_dsPGM.Tables(0).Rows(0).Item(0))
                End If
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return 0
            End Try

        End Function

        ''' <summary>
        ''' Simpler query form with MissingSchemaAction.Add, no key schema and no stored parameters;
        ''' unlike the three-argument form it returns Nothing on error.
        ''' </summary>
        Public Function GET_DT_Adapter(ByRef _cmd As OdbcCommand, ByVal TableName As String) As DataTable
            '___________________________________________________________________________________
            Dim _dt As New DataTable
            Try
                _cmd.Connection = m_cnnDBIBS
                _cmd.CommandType = CommandType.Text
                m_DataAdapter.SelectCommand = _cmd
                m_DataAdapter.MissingSchemaAction = MissingSchemaAction.Add
                m_DataAdapter.Fill(_dt)
                _dt.TableName = TableName
                _dt.ExtendedProperties.Add("CommandText", _cmd.CommandText)

                Return _dt
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Runs a caller-built command that must return a column named NEXTVAL and returns its
        ''' value from the default result table "Table". If the error message contains "sequence
        ''' does not", the sequence is created through sequenceErstellen and the start value entered
        ''' there is returned; any other error returns 0.
        ''' </summary>
        Public Function GET_my_Belegnummer(ByRef _cmd As OdbcCommand, ByVal Sequencename As String) As Integer
            'Sequencename = Verfahrenskurzbezeichnung

            'Holt die nächste Dokument/Belegnummer
            'zur Ermittlung der nächsten Dokumentnummer wird eine Sequence in der DBIBS angelegt.
            'Bei Oracle erfolgt der Zugriff über die Sequence mit  dem Befehl  nextval
            'CREATE SEQUENCE SEQ_DOKUMENT_ID start with 1 increment by 1 nomaxvalue;
            Try
                m_dsPGM = New DataSet
                _cmd.Connection = m_cnnDBIBS
                _cmd.CommandType = CommandType.Text
                m_DataAdapter.SelectCommand = _cmd
                m_DataAdapter.Fill(m_dsPGM)
                Return CInt(m_dsPGM.Tables("Table").Rows(0).Item("NEXTVAL"))


            Catch ex As Exception
                If ex.Message.Contains("sequence does not") Then
                    Return sequenceErstellen(_cmd, Sequencename)
                End If

            End Try
            Return 0
        End Function

        ''' <summary>
        ''' Same as GET_my_Belegnummer for the fixed sequence SEQ_DOKUMENT_ID, creating it when
        ''' missing; any error returns 1 instead of the created start value.
        ''' </summary>
        Public Function GET_my_Dokumentnummer(ByRef _cmd As OdbcCommand) As Integer
            '__________________________________________________________________________
            'Holt die nächste Dokument/Belegnummer (z.B: für Warenausgangsrechnung (TabzahlPar = RechID)
            'zur Ermittlung der nächsten Dokumentnummer wird eine Sequence in der DBIBS angelegt.
            'Bei Oracle erfolgt der Zugriff über die Sequence mit  dem Befehl  nextval
            'CREATE SEQUENCE SEQ_DOKUMENT_ID start with 1 increment by 1 nomaxvalue;
            Try
                m_dsPGM = New DataSet
                _cmd.Connection = m_cnnDBIBS
                _cmd.CommandType = CommandType.Text
                m_DataAdapter.SelectCommand = _cmd
                m_DataAdapter.Fill(m_dsPGM)
                Return CInt(m_dsPGM.Tables("Table").Rows(0).Item("NEXTVAL"))

            Catch ex As Exception
                If ex.Message.Contains("sequence does not") Then sequenceErstellen(_cmd, "SEQ_DOKUMENT_ID")
                Return 1
            End Try

        End Function

        ''' <summary>
        ''' Asks the user for a start value until the entry is numeric and shorter than seven
        ''' characters; a cancelled InputBox returns "", which is not numeric, so the dialog
        ''' reappears. The sequence starts at the entered value plus 1, because the entered value
        ''' itself is returned as the number used now. Example: entry 500 returns 500 and the
        ''' sequence continues at 501. A failure of the dialog itself falls back to "1".
        ''' </summary>
        Private Function sequenceErstellen(ByRef _cmd As OdbcCommand, ByVal Sequencename As String) As Integer

            Dim NeuerWert As String = "x"
            Dim _dt As New DataTable
            Try
                While Not IsNumeric(NeuerWert)
                    NeuerWert = InputBox("Geben Sie bitte einen Startwert für die Belegnummer ein." & vbCrLf _
                                        & "Maximal 6 Stellen numerisch.", "Neuer Belegnummernzähler!", "1")
                    If Not IsNumeric(NeuerWert) Then Continue While
                    If NeuerWert.Length >= 7 Then
                        System.Windows.Forms.MessageBox.Show("Maximal 6 Stellen")
                        NeuerWert = "x"
                        Continue While
                    End If
                End While


            Catch ex As Exception
                NeuerWert = "1"
            End Try
            Dim intmyNewval As Integer = CInt(NeuerWert)
            ' The CREATE SEQUENCE statement is built by concatenation and executed through the
            ' adapter's fill path.
            _cmd.CommandText = "CREATE SEQUENCE  " & Sequencename & " start with " & CStr(intmyNewval + 1) & " increment by 1 nomaxvalue;"
            _cmd.Connection = m_cnnDBIBS
            _cmd.CommandType = CommandType.Text
            m_DataAdapter.SelectCommand = _cmd
            m_DataAdapter.MissingSchemaAction = MissingSchemaAction.Add
            m_DataAdapter.Fill(_dt)

            Return intmyNewval
        End Function

        ''' <summary>
        ''' Runs a query on a fresh DBIBS connection, independent of the instance's own connection,
        ''' and returns its only row. More than one row shows a message box and returns Nothing; no
        ''' row returns Nothing. The returned row stays attached to its table "Dummy", whose
        ''' ExtendedProperties receive the query text.
        ''' </summary>
        Public Function GET_SingleDR_Adapter(ByRef _cmd As OdbcCommand) As DataRow
            '___________________________________________________________________________________

            Dim _ds As New DataSet
            Try
                Dim _da As New OdbcDataAdapter
                Dim _cnn As New OdbcConnection
                _cnn.ConnectionString = AppVar.cnnStrgDBIBS
                _cmd.Connection = _cnn
                _cmd.CommandType = CommandType.Text
                _da.SelectCommand = _cmd
                _da.Fill(_ds, "Dummy")
                If _ds.Tables(0).Rows.Count > 1 Then
                    MessageBox.Show("Die Query ist nicht eindeutig.")
                    Return Nothing
                ElseIf _ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    _ds.Tables(0).ExtendedProperties.Add("CommandText", _cmd.CommandText)
                    Return _ds.Tables(0).Rows(0)
                End If
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Same as GET_SingleDR_Adapter but on the KAIBS connection string.
        ''' </summary>
        Public Function GET_SingleDR_Adapter_GEIBS(ByRef _cmd As OdbcCommand) As DataRow
            '___________________________________________________________________________________

            Dim _ds As New DataSet
            Try
                Dim _da As New OdbcDataAdapter
                Dim _cnn As New OdbcConnection
                _cnn.ConnectionString = AppVar.cnnStrgKAIBS
                _cmd.Connection = _cnn
                _cmd.CommandType = CommandType.Text
                _da.SelectCommand = _cmd
                _da.Fill(_ds, "Dummy")
                If _ds.Tables(0).Rows.Count > 1 Then
                    MessageBox.Show("Die Query ist nicht eindeutig.")
                    Return Nothing
                ElseIf _ds.Tables(0).Rows.Count = 0 Then
                    Return Nothing
                Else
                    _ds.Tables(0).ExtendedProperties.Add("CommandText", _cmd.CommandText)
                    Return _ds.Tables(0).Rows(0)
                End If
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Returns an empty table with the structure of the query's result, named strTableName,
        ''' together with the same CommandText and Par entries that GET_DT_Adapter stores; Nothing
        ''' when no table was produced or on error.
        ''' </summary>
        Public Function GET_SCHEMA(ByRef _cmd As OdbcCommand, ByVal strTableName As String) As DataTable
            '___________________________________________________________________________________

            Dim _dtSCHEMA As DataTable

            m_dsPGM.Tables.Clear()
            Try

                _cmd.Connection = m_cnnDBIBS
                _cmd.CommandType = CommandType.Text
                m_DataAdapter.SelectCommand = _cmd
                m_DataAdapter.FillSchema(m_dsPGM, SchemaType.Source, strTableName)

                If m_dsPGM.Tables.Count = 0 Then Return Nothing
                m_dsPGM.Tables(0).ExtendedProperties.Add("CommandText", _cmd.CommandText)
                Dim _par As System.Data.Odbc.OdbcParameter
                Dim nPar As Integer = 0
                For Each _par In _cmd.Parameters
                    m_dsPGM.Tables(0).ExtendedProperties.Add("Par" & nPar.ToString, _par)
                    nPar += 1
                Next

                _dtSCHEMA = m_dsPGM.Tables(0)

                Return _dtSCHEMA
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Returns the first column of the first row on a fresh DBIBS connection, or Nothing when
        ''' there is no row. On error the SQL text is shown in a message box and the error is
        ''' reported. The Finally closes and disposes the connection and also disposes the caller's
        ''' command.
        ''' </summary>
        Public Function GET_SCALAR(ByRef _cmd As OdbcCommand) As Object

            Try
                Dim cnn As New OdbcConnection
                cnn.ConnectionString = AppVar.cnnStrgDBIBS
                _cmd.Connection = cnn
                _cmd.CommandType = CommandType.Text
                _cmd.Connection.Open()
                Return _cmd.ExecuteScalar()
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(_cmd.CommandText)
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return Nothing
            Finally
                _cmd.Connection.Close()
                _cmd.Connection.Dispose()
                _cmd.Dispose()
            End Try

        End Function

        ''' <summary>
        ''' Executes a caller-built non-query command on a fresh DBIBS connection and returns True
        ''' on success, False after reporting an error; the connection is closed in the outer
        ''' Finally.
        ''' </summary>
        Public Function SETUpdate(ByRef _cmd As OdbcCommand) As Boolean
            ' -------------------------------------------------------------------------------------

            Try
                Try
                    Dim cnn As New OdbcConnection
                    _cmd.Connection = cnn
                    cnn.ConnectionString = AppVar.cnnStrgDBIBS
                    _cmd.Connection.Open()
                    _cmd.CommandType = CommandType.Text
                    _cmd.Connection = cnn
                    _cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                    Return False
                End Try
            Finally
                _cmd.Connection.Close()
            End Try
            Return True

        End Function

        ''' <summary>
        ''' Same as the command overload but takes the SQL text as a string and builds the command
        ''' itself.
        ''' </summary>
        Public Function SETUpdate(ByRef query As String) As Boolean
            '___________________________________________________________________________________
            Dim cmd As New OdbcCommand
            Try
                Try
                    Dim cnn As New OdbcConnection
                    cmd.Connection = cnn
                    cnn.ConnectionString = AppVar.cnnStrgDBIBS
                    cmd.Connection.Open()
                    cmd.CommandText = query
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = cnn
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                    Return False
                End Try
            Finally
                cmd.Connection.Close()
            End Try
            Return True

        End Function

        ''' <summary>
        ''' Writes all pending changes of a table in one transaction. The select text is taken from
        ''' the table's "CommandText" property, and the command builder derives the DELETE, INSERT
        ''' and UPDATE commands from it, which needs key information for the selected table. All
        ''' three commands are joined to the transaction before Update applies Deleted, Added and
        ''' Modified rows, then it commits. The connection is left open after return.
        ''' </summary>
        Public Function UpdateTable_Universal(ByRef dt As DataTable) As Boolean
            Dim _cmd As New OdbcCommand
            Try
                Dim _cBuilder As New OdbcCommandBuilder(Me.m_DataAdapter)
                Dim _trans As OdbcTransaction
                _cmd.Connection = Me.m_cnnDBIBS
                If _cmd.Connection.State <> ConnectionState.Open Then
                    ' If the connection is closed, its string is reset to DBIBS before opening,
                    ' even on an instance built for GEIBS.
                    Me.m_cnnDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
                    _cmd.Connection.Open()
                End If
                _cmd.CommandText = GL.GLModule.iBSStr(dt.ExtendedProperties("CommandText"))
                m_DataAdapter.SelectCommand = _cmd
                m_DataAdapter.ContinueUpdateOnError = False
                m_DataAdapter.DeleteCommand = _cBuilder.GetDeleteCommand
                m_DataAdapter.InsertCommand = _cBuilder.GetInsertCommand
                m_DataAdapter.UpdateCommand = _cBuilder.GetUpdateCommand

                _trans = Me.m_cnnDBIBS.BeginTransaction()
                If Not _trans Is Nothing Then
                    Me.m_DataAdapter.DeleteCommand.Transaction = _trans
                    Me.m_DataAdapter.InsertCommand.Transaction = _trans
                    Me.m_DataAdapter.UpdateCommand.Transaction = _trans
                End If

                _cBuilder.DataAdapter = Me.m_DataAdapter

                m_DataAdapter.Update(dt)
                _trans.Commit()

                Return True
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Copies the stored "ParN" entries of a table into new OdbcParameter objects on a command,
        ''' field by field. The loop runs over every ExtendedProperties entry, and one of them is
        ''' CommandText: with CommandText, Par0 and Par1 the count is 3, so index 2 finds no entry
        ''' and the inner Catch skips it. With only CommandText stored the count is 1 and nothing is
        ''' copied.
        ''' </summary>
        Private Sub copyParameter(ByRef dt As DataTable, ByRef _cmd As OdbcCommand)
            Try
                Dim _z As Integer = 0
                _cmd.Parameters.Clear()

                If dt.ExtendedProperties.Count > 1 Then
                    For _z = 0 To dt.ExtendedProperties.Count - 1
                        Dim _einPar As OdbcParameter = dt.ExtendedProperties("Par" & _z.ToString)
                        Try
                            Dim _newPar As New OdbcParameter
                            _newPar.DbType = _einPar.DbType
                            _newPar.OdbcType = _einPar.OdbcType
                            _newPar.ParameterName = _einPar.ParameterName
                            _newPar.Value = _einPar.Value
                            _newPar.SourceVersion = _einPar.SourceVersion
                            _newPar.SourceColumn = _einPar.SourceColumn
                            _newPar.SourceColumnNullMapping = _einPar.SourceColumnNullMapping
                            _newPar.Direction = _einPar.Direction
                            _newPar.IsNullable = _einPar.IsNullable
                            _newPar.Precision = _einPar.Precision
                            _newPar.Scale = _einPar.Scale
                            _newPar.Size = _einPar.Size
                            _cmd.Parameters.Add(_newPar)

                        Catch ex As Exception

                        End Try
                    Next
                End If
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Queues a table for UpdateTable_Universal_TransactCommitTransact and requires
        ''' UpdateTable_Universal_TransactBeginTransact to have run, since the shared command, the
        ''' connection and both lists are created there. A new adapter gets its commands from a
        ''' builder over the table's stored select text; the insert and update commands use
        ''' column-based parameter names, and each command times out after 1 second.
        ''' </summary>
        Public Function UpdateTable_Universal_Transact(ByRef dt As DataTable) As Boolean
            Try
                Me.m_TransODA = New OdbcDataAdapter
                m_TransOCmd.CommandText = GL.GLModule.iBSStr(dt.ExtendedProperties("CommandText"))
                m_TransODA.SelectCommand = m_TransOCmd
                m_TransOCmd.Connection = m_TransOCnn

                Dim _cBuilder As New OdbcCommandBuilder(Me.m_TransODA)
                m_TransODA.DeleteCommand = _cBuilder.GetDeleteCommand
                m_TransODA.DeleteCommand.CommandTimeout = 1
                m_TransODA.InsertCommand = _cBuilder.GetInsertCommand(True)
                m_TransODA.InsertCommand.CommandTimeout = 1
                m_TransODA.UpdateCommand = _cBuilder.GetUpdateCommand(True)
                m_TransODA.UpdateCommand.CommandTimeout = 1

                m_TransArrODA.Add(m_TransODA)
                m_TransArrDt.Add(dt)
                Return True
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Creates and opens a new DBIBS connection and starts empty adapter and table lists;
        ''' calling it again drops everything queued before.
        ''' </summary>
        Public Function UpdateTable_Universal_TransactBeginTransact() As Boolean
            Try
                Me.m_TransOCnn = New OdbcConnection
                Me.m_TransOCmd = New OdbcCommand
                Me.m_TransArrODA = New Generic.List(Of OdbcDataAdapter)
                Me.m_TransArrDt = New Generic.List(Of DataTable)

                Me.m_TransOCmd.Connection = m_TransOCnn
                If Me.m_TransOCmd.Connection.State <> ConnectionState.Open Then
                    m_TransOCnn.ConnectionString = AppVar.cnnStrgDBIBS
                    m_TransOCmd.Connection.Open()
                End If

                Return True

            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Begins the transaction on the queued connection, joins each adapter's three commands to
        ''' it and updates the paired table by index, then commits. Example: two queued tables mean
        ''' adapter 0 writes table 0 and adapter 1 writes table 1 before the single commit. The
        ''' first failing update reports the error and returns False without committing.
        ''' </summary>
        Public Function UpdateTable_Universal_TransactCommitTransact() As Boolean
            Try
                Me.m_TransOTR = Me.m_TransOCnn.BeginTransaction
                Dim _zIdx As Integer = 0
                For Each _da As OdbcDataAdapter In m_TransArrODA
                    Try
                        _da.DeleteCommand.Transaction = m_TransOTR
                        _da.InsertCommand.Transaction = m_TransOTR
                        _da.UpdateCommand.Transaction = m_TransOTR
                        _da.Update(m_TransArrDt(_zIdx))
                        _zIdx += 1
                    Catch ex As Exception
                        Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                        Return False
                    End Try
                Next

                m_TransOTR.Commit()
                Return True
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Return False
            Finally
            End Try
        End Function

    End Class

#End Region

End Class
