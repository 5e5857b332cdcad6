' Opens archived documents in an external DMS viewer: identifiers prefixed "DMS-" mark such
' documents, the part after the prefix goes into a configured parameter template, and the
' configured program is started with it. Errors are logged or shown to the user and reported as
' False instead of being rethrown.
Imports GL.iBSVariable.GLDLLVar

Public Module DMSDokuBit


    Friend Function DokuBitDokumentDa(ByVal ue_Suchwert As String) As Boolean

        Try
            ' A null search value throws here, and the handler records it and returns False.
            If ue_Suchwert.StartsWith("DMS-") Then Return True Else Return False
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Return False
        End Try
    End Function
    Friend Function DokuBitDokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String, ByVal ue_KTOA As String) As Boolean

        Dim Parameter As String = ""
        Try
            If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then Return False

            ' Account types starting with "D" use the AR template and "K" the ER template; any
            ' other type is logged and rejected before a process starts.
            If ue_KTOA.StartsWith("D") Then
                ' Mid from position 5 drops the four-character prefix, so "DMS-4711  " becomes
                ' "DMS-4711" after TrimEnd and then "4711".
                Parameter = GLDLLVar.DOKUBIT_ParameterAR.Replace("##DokuBitID##", Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
            ElseIf ue_KTOA.StartsWith("K") Then
                Parameter = GLDLLVar.DOKUBIT_ParameterER.Replace("##DokuBitID##", Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
            Else
                SchreibeADLOGBUCH("", "DMS-DokuBit", "Fehler Aufrufart", "Aufrufart kann nicht ermittelt werden")
                Return False
            End If
            Process.Start(GLDLLVar.DOKUBIT_AUFRUF, Parameter)
            SchreibeADLOGBUCH("", "DMS-DokuBit", "Aufruf", GLDLLVar.DOKUBIT_AUFRUF & " " & Parameter)
            Return True
        Catch ex As Exception
            SchreibeADLOGBUCH("", "DMS-DokuBit", "Aufruf", Parameter)
            MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSDokuBit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Aufruf: " & Parameter, "DMSDokuBit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Function DokuBitDokumentAnzeigenFIRECHBU(ByVal ue_FIRMA As Integer, ByVal ue_FIRECHBU_ID As Long) As Boolean

        Dim Temp_Parameter As String = ""
        Dim Temp_Ident_Archiv As String = ""
        Try
            Temp_Ident_Archiv = GL.DMSAllgemein.SuchenIDENT_ARCHIV_FIRECHBU(ue_FIRMA, ue_FIRECHBU_ID, Temp_Parameter)
            GL.DMSAllgemein.DMSDokumentAnzeigen(Temp_Ident_Archiv, 0, 0, 0, 0, 0, Temp_Parameter)

            ' True only means neither call threw an exception, not that a document was found.
            Return True
        Catch ex As Exception
            MessageBox.Show("Fehler beim Aufruf des DMS-DokuBitDokumentAnzeigenFIRECHBU. [" & ex.Message & "]", "DMSDokuBit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
