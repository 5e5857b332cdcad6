''' <summary>
''' Controls one external document viewer window through SDSModule for showing archived documents,
''' keeping its handle between calls. Every public method first checks that the archive is active,
''' meaning ELO with SDS or SDSArchiv equal to "JA", and otherwise does nothing or returns an empty
''' result. The constructor may open a blank viewer. DokumentAnzeigen opens or reuses the viewer for
''' an archive ident, and SDSViewerLeer blanks or closes it. Dispose must be called to close the
''' window. Exceptions in every member are reported through Fehlermeldung rather than rethrown.
''' </summary>
Public Class SDSArchivAnzeige

    ''' <summary>
    ''' Zero means no viewer is open. Dispose and SDSViewerLeer only close when the value is above
    ''' zero.
    ''' </summary>
    Private SDSViewer_Handle As Integer = 0
    ''' <summary>
    ''' When True, an empty request shows a blank viewer instead of closing the window.
    ''' </summary>
    Private SDsViewerImmerSichtbar As Boolean = False

    ''' <summary>
    ''' The caption is set once in the constructor and reused as the title every time the viewer is
    ''' opened or blanked.
    ''' </summary>
    Private SDSViewer_Caption As String = ""

    Public Sub New(ByVal ue_ViewerImmerSichtbar As Boolean, ByVal ue_Caption As String)
        Try
            ' Activation gate shared by all members: ELO with SDS passes directly. Otherwise
            ' SDSArchiv must be exactly "JA".
            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True Then
                'alles OK
            Else
                If iBSVariable.GLDLLVar.SDSArchiv <> "JA" Then Exit Sub
            End If

            SDSViewer_Caption = ue_Caption
            SDsViewerImmerSichtbar = ue_ViewerImmerSichtbar
            If SDsViewerImmerSichtbar = True Then
                ' In always-visible mode a blank viewer is opened straight away with the caption
                ' as its title.
                SDSViewerLeer(SDSViewer_Caption)
            End If
        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' muss aufgerufen werden
    ''' </summary>
    Public Sub Dispose()
        Try
            ' Both branches make the same close call, one for each activation route. The return
            ' value of the close call is not examined.
            If iBSVariable.GLDLLVar.SDSArchiv = "JA" AndAlso SDSViewer_Handle > 0 Then
                Dim aErg As Int32 = SDSModule.TELLERIO_CloseViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle)

            ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True AndAlso SDSViewer_Handle > 0 Then
                Dim aErg As Int32 = SDSModule.TELLERIO_CloseViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle)
            Else
                ' keine SDS Version da > also ohne
            End If
        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
        End Try
    End Sub

    Public Sub DokumentAnzeigen(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer, ByVal ue_LFD_NR_USER As Integer, ByVal ue_ABR_NR As String)
        Try
            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True Then
                'alles OK
            Else
                If iBSVariable.GLDLLVar.SDSArchiv <> "JA" Then Exit Sub
            End If

            If iBSVariable.GLDLLVar.SDS_TestSDSohneSDS Then
            End If

            ' The archive ident is resolved from the booking keys first, then the string overload
            ' does the display.
            DokumentAnzeigen(DMSAllgemein.SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, ue_ABR_NR, ""))
        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
        End Try
    End Sub

    Public Sub DokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String)
        Try
            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True Then
                'alles OK
            Else
                If iBSVariable.GLDLLVar.SDSArchiv <> "JA" Then Exit Sub
                ' A blank ident blanks or closes the viewer instead of opening it. This check only
                ' applies on the SDSArchiv route, not the ELO route.
                If ue_IDENT_ARCHIV.Trim = "" Then
                    SDSViewerLeer(SDSViewer_Caption)
                    Exit Sub
                End If
            End If

            If iBSVariable.GLDLLVar.SDS_TestSDSohneSDS Then
            End If

            ' For customer "MAG", idents starting with "DMS-" are shown through DMSAllgemein and
            ' the viewer handle is left untouched.
            If iBSVariable.GLDLLVar.KundenKuerzel = "MAG" Then
                If ue_IDENT_ARCHIV.StartsWith("DMS-") Then
                    DMSAllgemein.DMSDokumentAnzeigenIMKEviaSDS(ue_IDENT_ARCHIV, 0, 0, 0, 0, 0, "")
                    Exit Sub
                End If
            End If

            ' A result of 0 counts as the document being found, as in DokumentVorhanden. The
            ' current handle is passed in and the returned one is kept, so an open window is
            ' reused. If the document is not found, the viewer opens with an empty ident.
            If SDSModule.TELLERIO_GetViewerConnection(iBSVariable.GLDLLVar.SDSHandle, ue_IDENT_ARCHIV) = 0 Then
                SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, ue_IDENT_ARCHIV, 0, 1, 1, 0)
            Else
                SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, "", 0, 1, 0, 0)
            End If

            ' The title is reapplied on every display because the handle may have changed.
            SDSModule.TELLERIO_SetViewerTitle(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, SDSViewer_Caption)
        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
        End Try
    End Sub

    Public Function DokumentVorhanden(ByVal ue_IDENT_ARCHIV As String) As Boolean
        Try
            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True Then
                'alles OK
            Else
                ' An inactive archive or a blank ident returns False without querying SDSModule.
                If iBSVariable.GLDLLVar.SDSArchiv <> "JA" OrElse ue_IDENT_ARCHIV.Trim = "" Then Return False
            End If

            If iBSVariable.GLDLLVar.SDS_TestSDSohneSDS Then
            End If


            If SDSModule.TELLERIO_GetViewerConnection(iBSVariable.GLDLLVar.SDSHandle, ue_IDENT_ARCHIV) = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Despite the name, this returns the resolved archive ident, or "" when the archive is
    ''' inactive or an error occurs.
    ''' </summary>
    Public Function DokumentVorhanden(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer, ByVal ue_LFD_NR_USER As Integer, ByVal ue_ABR_NR As String) As String
        Try
            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True Then
                'alles OK
            Else
                If iBSVariable.GLDLLVar.SDSArchiv <> "JA" Then
                    Return ""
                End If
            End If

            If iBSVariable.GLDLLVar.SDS_TestSDSohneSDS Then
            End If
            Return DMSAllgemein.SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, ue_ABR_NR, "")
        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' RückgabeCaption leeren und das SDs Fenster schließen
    ''' </summary>
    Public Sub ViewerLeeren()
        Try
            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS = True Then
                'alles OK
            Else
                If iBSVariable.GLDLLVar.SDSArchiv <> "JA" Then Exit Sub
            End If

            ' Uses the constructor caption, so callers cannot change the title here.
            SDSViewerLeer(SDSViewer_Caption)
        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
        End Try
    End Sub
    Friend Sub SDSViewerLeer(ByVal ue_Caption As String)
        Try
            ' In always-visible mode the window is reopened empty with the given title. Otherwise
            ' it is closed and the handle is reset to 0, so a later Dispose will not close it
            ' again.
            If SDsViewerImmerSichtbar = True Then
                'damit das Fenster sichtbar bleibt
                SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, "", 0, 1, 0, 0)
                SDSModule.TELLERIO_SetViewerTitle(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, ue_Caption)
            Else
                If SDSViewer_Handle > 0 Then
                    Dim aErg As Int32 = SDSModule.TELLERIO_CloseViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle)
                    SDSViewer_Handle = 0
                End If
            End If

        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
        End Try
    End Sub
End Class
