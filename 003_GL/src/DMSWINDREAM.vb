''' <summary>
''' Opens documents of a second document management system from a "DMS-"-prefixed identifier.
''' WINDREAMDokumentDa only tests the prefix. WINDREAMDokumentAnzeigen strips the prefix, starts
''' WINDREAM_AUFRUFEXE with the remainder as its argument and logs the call; on failure it logs the
''' call, shows two message boxes and returns False.
''' </summary>
Public Module DMSWINDREAM
    Friend Function WINDREAMDokumentDa(ByVal ue_Suchwert As String) As Boolean
        '   Rückgabewert    True = im DMS-System gefunden / False = nicht gefunden
        '   Übergabeparameter:  1. Suchwert als String
        '
        Try
            ' The test is case-sensitive and queries no archive; a Nothing argument ends in the
            ' Catch with False.
            If ue_Suchwert.StartsWith("DMS-") Then
                WINDREAMDokumentDa = True
            Else
                WINDREAMDokumentDa = False
            End If
        Catch ex As Exception
            Dim exFehler As Exception = ex
            Dim stkFehler As StackTrace = New StackTrace
            Dim clsError As New Fehlermeldung(stkFehler, exFehler, False)

            WINDREAMDokumentDa = False
        End Try

    End Function

    Friend Function WINDREAMDokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String) As Boolean
        Dim mStr_cmdLine As String = ""

        'Rückgabewert    True   = Ok 
        '                  False  = Fehler
        '   Übergabeparameter:  1. Ident-Archiv als String
        '
        Try

            If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
                WINDREAMDokumentAnzeigen = False
            Else
                ' Mid is 1-based, so position 5 skips the four prefix characters: "DMS-4711  "
                ' becomes "4711" after TrimEnd.
                mStr_cmdLine = Mid(ue_IDENT_ARCHIV.TrimEnd, 5)
                Process.Start(iBSVariable.GLDLLVar.WINDREAM_AUFRUFEXE, mStr_cmdLine)
                Call SchreibeADLOGBUCH("", "DMS-WINDREAM", "Aufrufparameter", mStr_cmdLine)
                WINDREAMDokumentAnzeigen = True
            End If
        Catch ex As Exception
            Dim exFehler As Exception = ex

            Call SchreibeADLOGBUCH("", "DMS-WINDREAM", "Aufrufparameter", mStr_cmdLine)
            MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & exFehler.Message & "]", "DMSWINDREAM", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Aufruf: " & iBSVariable.GLDLLVar.WINDREAM_AUFRUFEXE & " " & mStr_cmdLine, "DMSWINDREAM", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

End Module
