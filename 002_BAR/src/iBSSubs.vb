' Shared helpers for the program. They normalise install paths, check whether a program class
' exists in this assembly, pick a free temp PDF name, decide whether print data is limited to the
' current user, map short codes to display labels, build SQL LIKE patterns and fill a three-column
' "VDaten" table. MacheTab_VDaten must shape a table before MacheVDaten adds rows to it.
' CheckDruDatNurBenutzer reads a global print setting first, then lets the user's row in ADFAUSER
' override it.
Imports System.Data.Odbc
Module iBSSubs
    Public Function Pfad_ohne_IBS_ModAllg(ByVal _Pfad As String) As String
        Dim Pathx As String = ""
        Try
            ' A single trailing backslash is dropped first, so "D:\Data\IBS\" becomes
            ' "D:\Data\IBS" and then "D:\Data". The "\ibs" check ignores case.
            If _Pfad.Substring(_Pfad.Length - 1) = "\" Then
                _Pfad = _Pfad.Substring(0, ((_Pfad.Length) - 1))
            End If
            If _Pfad.Substring(_Pfad.Length - 4, 4).ToLower = "\ibs" Then
                Pathx = _Pfad.Substring(0, (_Pfad.Length - 4))
            Else
                Pathx = _Pfad
            End If
        Catch ex As Exception
            Pathx = _Pfad
        End Try
        Return (Pathx)
    End Function

    Friend Function PGMinAssembly(ByVal ue_PGMName As String) As Boolean
        ' Type.GetType returns Nothing when the name is not found. The lookup only matches a class
        ' named exactly AssemblyName.NAME, with NAME in upper case.
        Dim x As Type = Type.GetType(My.Application.Info.AssemblyName & "." & ue_PGMName.ToUpper)
        If x IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ErmittlePDFPfad(ByVal ue_BENUTZER As String, ByVal ue_LLVorlage As String) As String
        Dim PDFDatei As String = Nothing
        Dim i As Integer = 0
        Dim schX As Boolean = True
        While schX = True
            ' Names take the form "<trimmed user>-<template><i>.pdf", for example "ABC-RECH0.pdf".
            PDFDatei = ue_BENUTZER.Trim & "-" & ue_LLVorlage & i.ToString & ".pdf"
            Try
                ' File.Delete does not fail for a missing file but throws if the file is in use. A
                ' locked name moves on to the next index, for example "ABC-RECH1.pdf". Only the
                ' file name is returned, without the temp folder.
                System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & PDFDatei)
            Catch ex As Exception
                i = i + 1
                Continue While
            End Try
            schX = False
        End While
        Return PDFDatei
    End Function

    Public Function CheckDruDatNurBenutzer() As Boolean
        Dim appVar As New AppVariable

        Dim DruDatnurBenutzer As Boolean = False

        Dim cn As OdbcConnection = Nothing
        Dim cmd As New OdbcCommand
        Dim dr As OdbcDataReader = Nothing

        Dim ItemID As String = ""

        Dim dbzug As New DB_Zugriff

        Dim drGLParam As DataRow = dbzug.GET_GLPARAM(0, "DRUCK", "VOREIN")
        ' The global default is True only when the ANZ_NUR_BENUTZER item in DRUCK/VOREIN is "T".
        If drGLParam IsNot Nothing AndAlso drGLParam("DATEN").ToString.Trim <> "" Then
            If GL.UFModule.GetItemID(drGLParam("DATEN").ToString, "ANZ_NUR_BENUTZER", ItemID) = True Then
                If ItemID = "T" Then
                    DruDatnurBenutzer = True
                End If
            End If
        End If

        '-------------------------------- Ebene Benutzer ausbauen
        Try
            cn = New OdbcConnection(appVar.cnnStrgDBIBS)
            cmd.Connection = cn
            cmd.Connection.Open()

            '------------------------ Teil auf Ebene BENUTZER
            cmd.CommandText = "SELECT * FROM ADFAUSER" &
                              " WHERE VERFAHREN = ?" &
                                "   AND BENUTZER = ?" &
                                "   AND FIRMA = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            ' ODBC "?" markers are bound by position, so the parameters must be added in the same
            ' order as the placeholders.
            cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = appVar.VERFAHREN
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = appVar.BENUTZER
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = appVar.FIRMA
            dr = cmd.ExecuteReader()
            ' USERLEVEL "S" forces False and "X" forces True. Any other value, or no matching row,
            ' keeps the global default.
            If dr.Read Then
                If dr("USERLEVEL").ToString = "S" Then
                    DruDatnurBenutzer = False
                ElseIf dr("USERLEVEL").ToString = "X" Then
                    DruDatnurBenutzer = True
                End If
            End If
            dr.Close()


            cmd.Connection.Close()
            cmd.Dispose()
            cn.Dispose()
            Return DruDatnurBenutzer


        Catch ex As Exception
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            If cn IsNot Nothing Then cn.Dispose()
            MessageBox.Show("Fehler in CheckDruDatNurBenutzer. [" & ex.Message & "]", "iBSFunktionen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After an error the result is True, so print data is limited to the user.
            Return True
        End Try
    End Function

    Public Function Ermittle_T_EA(ByVal ue_EA As String) As String
        Select Case ue_EA
            Case "0"
                Return "Umsatz"
            Case "1"
                Return "E-Beg."
            Case "2"
                Return "Freim."
            Case "3"
                Return "W-Eins"
            Case "5"
                Return "Pausch"
            Case "G"
                Return "Gross-G"
            Case "T"
                Return "Trans"
            Case Else
                ' Codes without a mapping are returned unchanged, for example "4" stays "4".
                Return ue_EA
        End Select
    End Function
    Public Function LikeWert(ByVal ue_Wert As String) As String
        ue_Wert = ue_Wert.Replace("*", "%")
        ' "*" is treated as "%". A value that already has a wildcard is kept, so "ab*" becomes
        ' "ab%", while "abc" becomes "%abc%".
        If InStr(ue_Wert, "%") > 0 Then
            Return (ue_Wert)
        Else
            Return ("%" & ue_Wert & "%")
        End If
    End Function
    Public Function Mache_T_ABRE_ART(ue_ERF_ART As String, ue_BER_ART As Integer) As String
        If ue_ERF_ART = "L" AndAlso ue_BER_ART = 1 Then
            Return "A-Vh-EG"
        ElseIf ue_ERF_ART = "L" AndAlso ue_BER_ART = 2 Then
            Return "B-MG"
        ElseIf ue_ERF_ART = "G" AndAlso ue_BER_ART = 1 Then
            Return "C-Groß-G"
        ElseIf ue_ERF_ART = "T" AndAlso ue_BER_ART = 1 Then
            Return "D-Trans"
        ElseIf ue_ERF_ART = "L" AndAlso ue_BER_ART = 8 Then
            Return "E-Art-L"
        ElseIf ue_ERF_ART = "L" AndAlso ue_BER_ART = 9 Then
            Return "F-Art-R"
        End If
        ' Any combination not listed, such as "G" with 2, gives an empty string.
        Return ""
    End Function
    Public Sub iBSuGridLayoutVerwalten(ByVal ue_FKT As String, ByVal ue_FIRMA As Integer, ByVal ue_PROGRAMM As String, ByVal ue_BENUTZER As String, ByVal ue_UGRID As CYLARIA.ENTW.iBS.iBSuGrid)
        MessageBox.Show(ue_FKT)
    End Sub
    Public Function MacheVDaten(ByRef ue_dtVDaten As DataTable, ByVal ue_IDENT As String, ByVal ue_INHALT As String, ByVal ue_BESCHR As String) As Boolean
        ' The table needs the IDENT, INHALT and BESCHR columns that MacheTab_VDaten creates. The
        ' result is always True.
        Dim dr As DataRow = ue_dtVDaten.NewRow
        dr("IDENT") = ue_IDENT
        dr("INHALT") = ue_INHALT
        dr("BESCHR") = ue_BESCHR
        ue_dtVDaten.Rows.Add(dr)
        Return True
    End Function
    Public Sub MacheTab_VDaten(ByRef ue_dt As DataTable)
        ue_dt.TableName = "VDaten"
        ' Calling this twice on the same table throws, because the column names would be
        ' duplicated.
        ue_dt.Columns.Add("IDENT", GetType(String))
        ue_dt.Columns.Add("INHALT", GetType(String))
        ue_dt.Columns.Add("BESCHR", GetType(String))
    End Sub
End Module
