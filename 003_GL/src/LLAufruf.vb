Imports System.IO

''' <summary>
''' Runs one List &amp; Label output. Email, XLS and archive settings are set through the Init and
''' MitDMS methods first. One of the Starten overloads then supplies the data source and output
''' format and starts the run. Settings stay on the instance between calls.
''' </summary>
Public Class LLAufruf
  ''' <summary>
  ''' Parameters für die Email
  ''' </summary>
  Public Structure structEmailVersand
    ''' <summary>
    ''' Email fields are only read in the PDF branch of LLStarten. Every other output format ignores
    ''' them.
    ''' </summary>
    Public EmailVersand As Boolean
    ''' <summary>
    ''' Compared case-sensitively with "SMTP". Any other value, including an empty one, sends
    ''' through MAPI.
    ''' </summary>
    Public EmailVersandArt As String   ' SMTP, MAPI, undsoweiter
    Public EmailEmpfaenger As String
    Public EmailCC As String
    Public EmailBCC As String
    Public EmailBetreff As String
    Public EmailText As String
    ''' <summary>
    ''' EmailMitDialog and EmailXMAPI apply only to the MAPI path. When a dialog is requested,
    ''' EmailXMAPI is not read.
    ''' </summary>
    Public EmailMitDialog As Boolean   ' Das Dialogfenster anzeigen, mit dem der Benutzer noch etwas abändern kann.
    Public EmailXMAPI As Boolean
  End Structure

  ''' <summary>
  ''' mögliche Vordefinierte Ausgabeformate
  ''' </summary>
  Public Enum CLSAusgabeFormat
    ''' <summary>
    ''' Vorschau
    ''' </summary>
    Vorschau = 0
    ''' <summary>
    ''' PDF-Ausgabe im Vorschaufenster
    ''' </summary>
    PDF = 1
    ''' <summary>
    ''' XLS-Ausgabe
    ''' </summary>
    XLS = 2
    ''' <summary>
    ''' im Standarddrucker ausgeben
    ''' </summary>
    StandardDrucker = 3
    ''' <summary>
    ''' XPS-Ausgabe
    ''' </summary>
    XPS = 4
    ''' <summary>
    ''' im Nadeldrucktext-Format ausgeben
    ''' </summary>
    NadelDrucker = 5
    ''' <summary>
    ''' Auswahlmöglichkeit des Druckers
    ''' </summary>
    DruckerAuswahlDialog = 6
    ''' <summary>
    ''' Tiff-Ausgabe
    ''' </summary>
    TIFF = 7
    ''' <summary>
    ''' Ausgabe in eine Vorschau-Control
    ''' </summary>
    PreviewControl = 8
    ''' <summary>
    ''' Vorschaufenster, mit der Möglichkeit , sich in aller Ruhe die Vorschau anzusehen
    ''' und auch noch entsprechende diverse Parameter einzustellen,
    ''' die danach als Export gespeichert werden.
    ''' </summary>
    VorschauMitExport = 9
    ''' <summary>
    ''' PDF-Ausgabe
    ''' </summary>
    PDFAusgabe = 11
    ''' <summary>
    ''' Tiff-Ausgabe
    ''' </summary>
    TIFFAusgabe = 12
    ' Weitere Namen der Bildschirme für dieselben Ausgabeformate
    SpoolPDF = PDF
    PDFDirektdruck = PDF
    clsAusgabePDF = PDF
    iBSPDF = PDF
    AdobePDF = PDF
    LL_EXP_PDF = PDF
    DruckerPDF = PDF
    PDF_Acrobat9 = PDF
    PDFA1 = PDF
    ZielFormatPDF = PDF
    PDFDirekt = PDF
    PDFDatei = PDF
    PDF_Datei = PDF
    PRV = Vorschau
    VorschauFenster = Vorschau
    clsAusgabeMaximiertesVorschauFenster = Vorschau
    Bildschirm = Vorschau
    iBSVorschau = Vorschau
    LL_EXP_OVR = Vorschau
    DruckerVorgabe = Vorschau
    RTF = Vorschau
    PreviewOnly = Vorschau
    ZielFormatDokument = Vorschau
    PREVIEW = Vorschau
    PREVIEW_MODAL = Vorschau
    NurVorschau = Vorschau
    Anzeige = Vorschau
    PGMAbhaengig = Vorschau
    Outlook_mit_Anhang = Vorschau
    ausgeschaltet = Vorschau
    Datei = PDFAusgabe
    EXCEL = XLS
    LL_EXP_USER = XLS
    XMLDatei = VorschauMitExport
    iBSPreview = VorschauMitExport
    Word = VorschauMitExport
    EMEX = VorschauMitExport
    LL_DRW_DBWIN = VorschauMitExport
    UserDefinedOutput = VorschauMitExport
    Draftview = VorschauMitExport
    LL_REPORTER = VorschauMitExport
    Druckvorschau_PDF = VorschauMitExport
    PTR = StandardDrucker
    PRINTER = StandardDrucker
    DIRECT_PRINT = StandardDrucker
    DruckerStandard = StandardDrucker
    Drucker = StandardDrucker
    Direkt = StandardDrucker
    DirektDrucker = StandardDrucker
    Direktdruck = StandardDrucker
    SpoolDirekt = StandardDrucker
    SpoolLL_Druck = StandardDrucker
    clsAusgabeDrucker = StandardDrucker
    clsAusgabeDirectDrucker = StandardDrucker
    iBSDrucker = StandardDrucker
    iBSPrinter = StandardDrucker
    LL_PRV_DEFAULT = StandardDrucker
    LL_EXP_NONE = StandardDrucker
    HTML = StandardDrucker
    ZielFormatDefault = StandardDrucker
    NurDrucken = StandardDrucker
    Standard = StandardDrucker
    StandardAsFullPageView = StandardDrucker
    Druckausgabe = StandardDrucker
    DruckerAuswahl = DruckerAuswahlDialog
    ADIALOG = DruckerAuswahlDialog
    Nochfragen = DruckerAuswahlDialog
    Druckeranzeige = DruckerAuswahlDialog
    Designveranlassung = DruckerAuswahlDialog
    Versandoptionen = DruckerAuswahlDialog
  End Enum

  ''' <summary>
  ''' Struktur für einen XLS-Export
  ''' </summary>
  Public Structure structXLSAusgabe
    ''' <summary>
    ''' wenn die LL-Liste über mehrere Seiten geht,
    ''' so wird für jeden Report ein einzelenes Arbeitsblatt angelegt.
    ''' Sofern hier ein TRUE übergeben wird, so gehen alle Seiten in ein Blatt ,
    ''' sofern FALSE übergeben wird, so gibt es für jede Seite des Reports ein eigenes Arbeitsblatt.
    ''' </summary>
    Public AllPagesOneSheet As Boolean
  End Structure

  ' locale Variablen
  ''' <summary>
  ''' Name der Vorlage
  ''' </summary>
  Private EinVorlagenName As String = ""

  ''' <summary>
  ''' Lizenzinformationen für List &amp; Label
  ''' </summary>
  Private EinLicensingInfo As String

  ''' <summary>
  ''' Benutzer
  ''' </summary>
  Private EinBenutzer As String

  ''' <summary>
  ''' Pfad zur RPL -Datei
  ''' </summary>
  Private EinPfadLLVorlage As String

  ''' <summary>
  ''' die Datasource der Ausgabe: Set !!!
  ''' </summary>
  Private EinDataSourceDataSet As DataSet = Nothing

  ''' <summary>
  ''' der Datamemeber der Ausgabe: Set!!
  ''' </summary>
  Private EinDataMember As String = ""

  ''' <summary>
  ''' die Datasource der Ausgabe: Table !!!
  ''' </summary>
  Private EinDataSourceDataTable As DataTable = Nothing

  ''' <summary>
  ''' die Datasource der Ausgabe: DataView !!!
  ''' </summary>
  Private EinDataSourceDataView As DataView = Nothing

  ''' <summary>
  ''' die Projektart der Ausgabe
  ''' </summary>
  Private EinProjektArt As combit.Reporting.LlProject

  ''' <summary>
  ''' Der AutoMasterMode der Ausgabe
  ''' </summary>
  Private EinAutoMasterMode As combit.Reporting.LlAutoMasterMode


  ''' <summary>
  ''' das Ausgabeformat der Ausgabe
  ''' </summary>
  Private EinAusgabeFormat As CLSAusgabeFormat

  ''' <summary>
  ''' Export-Pfad, so vorhanden
  ''' </summary>
  Private EinExportPfad As String = ""

  ''' <summary>
  ''' Die Previw-Control der Ausgabe
  ''' </summary>
  Private EinPreviewControl As combit.Reporting.ListLabelPreviewControl = Nothing

  ''' <summary>
  ''' Parameters für die Email
  ''' </summary>
  Private EmailVersand As structEmailVersand

  ''' <summary>
  ''' Strucktur für einen XLS-Export
  ''' </summary>
  Private XLSAusgabe As structXLSAusgabe

  ''' <summary>
  ''' sofern es eine Ausgabe in das Starke-DMS geben soll,
  ''' wird bei jeder Ausgabe nochmals explizit eine PDF
  ''' erzeugt und in das AutoArchivverzeichnis gelegt.
  ''' </summary>
  Private DMS_STARKE_AutoArchiv As Boolean = False


  ''' <summary>
  ''' Rückgabe des zu übergebenden Exportpfades
  ''' </summary>
  Private RueckExportPfad As String = ""

#Region "interne Function"

  ''' <summary>
  ''' ermittelt den entsprechenden eindeutigen Dateinamen im Temp-Verzeichnis
  ''' </summary>
  ''' <param name="ue_BENUTZER">Benutzer-Ident</param>
  ''' <param name="ue_LLVorlage">Vorlagen-Name</param>
  ''' <param name="ue_Extension">Extension des Files.</param>
  Private Function ErmittlePfad(ByVal ue_BENUTZER As String,
                              ByVal ue_LLVorlage As String,
                              ByVal ue_Extension As String) As String

    Dim weiter As Boolean = True
    Dim Z As Integer = 0
    Dim Aufrufdatei As String = Nothing

    ' suche einen noch nicht vorhandenen Namen
    Do While weiter = True
      ' Example: user " user01 ", template "Liste", counter 0 and ".PDF" give "user01-Liste0.PDF".
      ' Only the user is trimmed. The result is the bare file name, and callers prefix the temp
      ' directory.
      Aufrufdatei = ue_BENUTZER.Trim & "-" & ue_LLVorlage & Z.ToString & ue_Extension

      Try
        ' File.Delete does not throw for a missing file, so the first name that is free or can be
        ' deleted ends the search, and an older export with that name is removed. Only a file that
        ' cannot be deleted moves on to the next counter. The loop runs until a delete succeeds.
        File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Aufrufdatei)
      Catch ex As Exception
        Z = Z + 1
        Continue Do
      End Try
      weiter = False
    Loop

    ErmittlePfad = Aufrufdatei
  End Function


#End Region

#Region "CLS-prozeduren"

  ''' <summary>
  ''' Initialisiert alle mit Standardwerten
  ''' </summary>
  ''' <remarks>private</remarks>
  Private Sub InitCLS()

    Try
      ' Emailversand initialisieren
      EmailVersand.EmailVersand = False 'kein Versand
      ' EmailMitDialog and EmailXMAPI are not reset here. On a new instance they start as False.
      EmailVersand.EmailVersandArt = ""
      EmailVersand.EmailEmpfaenger = ""
      EmailVersand.EmailCC = ""
      EmailVersand.EmailBCC = ""
      EmailVersand.EmailBetreff = ""
      EmailVersand.EmailText = ""

      ' p_AutoArchiv
      DMS_STARKE_AutoArchiv = False

      ' XLS Initialisieren
      XLSAusgabe.AllPagesOneSheet = True
    Catch ex As Exception
      Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
    End Try
  End Sub

#Region "Listen & Etiketten-Prozeduren"

  ''' <summary>
  ''' Ausgabe einer Liste mit eingestellten Parametern und Variablen
  ''' </summary>
  ''' <returns>gibt TRUE zurück, wenn die Ausgabe fehlerfrei lief, ansonsten
  ''' FALSE und verzweigt automatisch in die Fehlermeldung</returns>
  Private Function LLStarten() As Boolean

    ' The result stays False unless every print run completes. The Finally block disposes the
    ' ListLabel object and any own preview form on every path, including early exits.
    Dim llLIST As combit.Reporting.ListLabel = Nothing
    Dim frmLLPriViewEIGEN As DRPREVIEWCONTROL = Nothing
    Dim dirTemp As String = My.Computer.FileSystem.SpecialDirectories.Temp

    Try

      llLIST = New combit.Reporting.ListLabel
      llLIST.LicensingInfo = EinLicensingInfo
      llLIST.CompressStorage = True ' für die spätere Selektion der Labels

      ' 01:   die Datenzuweisung
      If Not EinDataSourceDataSet Is Nothing Then
        ' Each Starten overload clears the two sources it does not use, so at most one branch
        ' applies.
        llLIST.DataSource = EinDataSourceDataSet
        llLIST.DataMember = EinDataMember
      ElseIf Not EinDataSourceDataTable Is Nothing Then
        llLIST.DataSource = EinDataSourceDataTable
      ElseIf Not EinDataSourceDataView Is Nothing Then
        llLIST.DataSource = EinDataSourceDataView
      End If
      ' Set again for all sources. The DataTable and DataView overloads have cleared EinDataMember
      ' to an empty string.
      llLIST.DataMember = EinDataMember

      llLIST.AutoMasterMode = EinAutoMasterMode
      ' 02::  die verschiedenen Ausgabearten bzw. Ausgabezielarten

      Dim ShowSelectDrucker As Boolean = False
      ' Every branch below assigns destin. The final Else covers Vorschau and any value not
      ' listed.
      Dim destin As combit.Reporting.LlPrintMode

      If EinAusgabeFormat = CLSAusgabeFormat.PDF Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions.Add("Export.Target", "PDF")
        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions.Add("Export.Quiet", "1")
        ' Opens the finished file. When mailing, this is switched to "0" further down.
        llLIST.ExportOptions.Add("Export.ShowResult", "1")

        ' path
        If EinExportPfad.Trim <> "" Then
          ' The directory comes from EinExportPfad and the extension is replaced:
          ' "D:\Export\Liste.xlsx" gives path "D:\Export" and file "Liste.PDF".
          llLIST.ExportOptions.Add("Export.Path", Path.GetDirectoryName(EinExportPfad))
          llLIST.ExportOptions.Add("Export.File", Path.GetFileNameWithoutExtension(EinExportPfad) & ".PDF")
        Else
          Dim Aufrufpfad As String = My.Computer.FileSystem.SpecialDirectories.Temp
          llLIST.ExportOptions.Add("Export.Path", Aufrufpfad)
          RueckExportPfad = ErmittlePfad(EinBenutzer, Path.GetFileNameWithoutExtension(EinPfadLLVorlage), ".PDF")
          llLIST.ExportOptions.Add("Export.File", RueckExportPfad)
          ' RueckExportPfad first holds the bare file name for Export.File, then the full temp
          ' path that Starten hands back to the caller.
          RueckExportPfad = Aufrufpfad & "\" & RueckExportPfad
        End If
        ' PDF Standard nicht exakt positioniert, was in machen Fällen zu Textüberläufe führt
        llLIST.ExportOptions.Add("PDF.ExactPositioning", "1")


        If EmailVersand.EmailVersand Then
          llLIST.ExportOptions.Add("Export.SendAsMail", "1")
          If EmailVersand.EmailVersandArt = "SMTP" Then
            llLIST.ExportOptions.Add("Export.Mail.Provider", "SMTP")
            llLIST.ExportOptions.Add("Export.Mail.ShowDialog", "0")

            ' Parameter ermitteln
            Dim SMTPParams As New SMTPMail.structSMTPParameter
            ' Without SMTP parameters nothing is printed or sent, and the result is False.
            If SMTPMail.LeseSMTPParameter("", SMTPParams) = False Then
              MessageBox.Show("Fehler beim Ermitteln der SMTP-Parameter. Es wird nichts versendet.",
                              "", MessageBoxButtons.OK, MessageBoxIcon.Error)
              LLStarten = False
              Exit Function
            End If

            llLIST.ExportOptions.Add("Export.Mail.SMTP.ServerAddress", SMTPParams.Server)
            llLIST.ExportOptions.Add("Export.Mail.SMTP.ServerPort", SMTPParams.Port)
            ' Credentials are passed only when Sicherheit is set.
            If SMTPParams.Sicherheit = True Then
              llLIST.ExportOptions.Add("Export.Mail.SMTP.ServerUser", SMTPParams.Benutzer)
              llLIST.ExportOptions.Add("Export.Mail.SMTP.ServerPassword", SMTPParams.Passwort)
            End If
            llLIST.ExportOptions.Add("Export.Mail.SMTP.SenderAddress", SMTPParams.EAdresse)
            llLIST.ExportOptions.Add("Export.Mail.SMTP.SenderName", SMTPParams.EName)
          Else ' wir gehen immer an MapiAPI
            If EmailVersand.EmailMitDialog Then ' Mit extra Menü vorher
              llLIST.ExportOptions.Add("Export.Mail.Provider", "MSMAPI")
              llLIST.ExportOptions.Add("Export.Mail.ShowDialog", "1")
            Else
              If EmailVersand.EmailXMAPI Then ' wg. Vista Outlook Emailversand
                llLIST.ExportOptions.Add("Export.Mail.Provider", "XMAPI")
              Else
                llLIST.ExportOptions.Add("Export.Mail.Provider", "SMAPI")
              End If

              llLIST.ExportOptions.Add("Export.Mail.ShowDialog", "0")
            End If
          End If

          llLIST.ExportOptions.Add("Export.Mail.To", EmailVersand.EmailEmpfaenger)
          ' CC and BCC are added only when telleRioStr of the value is not empty. To and Subject
          ' are always added, even when empty.
          If GLModule.iBSStr(EmailVersand.EmailCC) <> "" Then
            llLIST.ExportOptions.Add("Export.Mail.CC", EmailVersand.EmailCC)
          End If
          If GLModule.iBSStr(EmailVersand.EmailBCC) <> "" Then
            llLIST.ExportOptions.Add("Export.Mail.BCC", EmailVersand.EmailBCC)
          End If
          llLIST.ExportOptions.Add("Export.Mail.Subject", EmailVersand.EmailBetreff)
          llLIST.ExportOptions.Add(combit.Reporting.LlExportOption.ExportMailBody, EmailVersand.EmailText)

          ' The option was already added above, so it is overwritten through the indexer instead
          ' of being added again. No viewer opens after sending.
          llLIST.ExportOptions("Export.ShowResult") = "0"
        End If

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.PDFAusgabe Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions.Add("Export.Target", "PDF")
        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions.Add("Export.Quiet", "1")
        ' Silent variant of PDF: no viewer, no email and no temp-file fallback.
        llLIST.ExportOptions.Add("Export.ShowResult", "0")

        ' path
        If EinExportPfad.Trim <> "" Then
          llLIST.ExportOptions.Add("Export.Path", Path.GetDirectoryName(EinExportPfad))
          llLIST.ExportOptions.Add("Export.File", Path.GetFileNameWithoutExtension(EinExportPfad) & ".PDF")
        Else
          ' muss es geben bei Export.ShowResult = 0
          LLStarten = True
          ' Without an export path nothing is printed, yet the result is True. The extra PDF and
          ' the archive copy below are skipped as well.
          Exit Function
        End If
        ' PDF Standard nicht exakt positioniert, was in machen Fällen zu Textüberläufe führt
        llLIST.ExportOptions.Add("PDF.ExactPositioning", "1")


      ElseIf EinAusgabeFormat = CLSAusgabeFormat.XLS Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions.Add("Export.Target", "XLS")

        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions.Add("Export.Quiet", "1")
        llLIST.ExportOptions.Add("Export.ShowResult", "1")
        ' VbNumeric //2
        llLIST.ExportOptions.Add("XLS.ConvertNumeric", "2")

        ' alle Seiten zusammen in ein Blatt
        If XLSAusgabe.AllPagesOneSheet Then
          llLIST.ExportOptions.Add("XLS.AllPagesOneSheet", "1")
        Else
          llLIST.ExportOptions.Add("XLS.AllPagesOneSheet", "0")
        End If


        ' XLS always goes to a unique temp file, whatever EinExportPfad holds. That temp path
        ' replaces the caller's export path.
        Dim Aufrufpfad As String = My.Computer.FileSystem.SpecialDirectories.Temp
        llLIST.ExportOptions.Add("Export.Path", Aufrufpfad)
        RueckExportPfad = ErmittlePfad(EinBenutzer, Path.GetFileNameWithoutExtension(EinPfadLLVorlage), ".XLS")
        llLIST.ExportOptions.Add("Export.File", RueckExportPfad)
        RueckExportPfad = Aufrufpfad & "\" & RueckExportPfad

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.XPS Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions.Add("Export.Target", "XPS")

        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions.Add("Export.Quiet", "1")
        llLIST.ExportOptions.Add("Export.ShowResult", "1")

        ' path
        If EinExportPfad.Trim <> "" Then
          llLIST.ExportOptions.Add("Export.Path", Path.GetDirectoryName(EinExportPfad))
          llLIST.ExportOptions.Add("Export.File", Path.GetFileNameWithoutExtension(EinExportPfad) & ".XPS")
        Else
          Dim Aufrufpfad As String = My.Computer.FileSystem.SpecialDirectories.Temp
          llLIST.ExportOptions.Add("Export.Path", Aufrufpfad)
          RueckExportPfad = ErmittlePfad(EinBenutzer, Path.GetFileNameWithoutExtension(EinPfadLLVorlage), ".XPS")
          llLIST.ExportOptions.Add("Export.File", RueckExportPfad)
          RueckExportPfad = Aufrufpfad & "\" & RueckExportPfad
        End If

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.TIFF Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions.Add("Export.Target", "PICTURE_MULTITIFF")
        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions.Add("Export.Quiet", "1")
        llLIST.ExportOptions.Add("Export.ShowResult", "1")

        If EinExportPfad.Trim <> "" Then
          ' path
          llLIST.ExportOptions.Add("Export.Path", Path.GetDirectoryName(EinExportPfad))
          llLIST.ExportOptions.Add("Export.File", Path.GetFileNameWithoutExtension(EinExportPfad) & ".TIF")
        Else
          Dim Aufrufpfad As String = My.Computer.FileSystem.SpecialDirectories.Temp
          llLIST.ExportOptions.Add("Export.Path", Aufrufpfad)
          RueckExportPfad = ErmittlePfad(EinBenutzer, Path.GetFileNameWithoutExtension(EinPfadLLVorlage), ".TIF")
          llLIST.ExportOptions.Add("Export.File", RueckExportPfad)
          RueckExportPfad = Aufrufpfad & "\" & RueckExportPfad
        End If

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.TIFFAusgabe Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions.Add("Export.Target", "PICTURE_MULTITIFF")
        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions.Add("Export.Quiet", "1")
        ' Silent like PDFAusgabe. Without an export path it returns True with no output.
        llLIST.ExportOptions.Add("Export.ShowResult", "0")

        If EinExportPfad.Trim <> "" Then
          ' path
          llLIST.ExportOptions.Add("Export.Path", Path.GetDirectoryName(EinExportPfad))
          llLIST.ExportOptions.Add("Export.File", Path.GetFileNameWithoutExtension(EinExportPfad) & ".TIF")
        Else
          ' muss vorhanden sein bei Export.ShowResult = 0
          LLStarten = True
          Exit Function
        End If

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.StandardDrucker Then
        destin = combit.Reporting.LlPrintMode.Printer

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.DruckerAuswahlDialog Then
        destin = combit.Reporting.LlPrintMode.Printer
        ' Passed to Print as the flag for the printer selection dialog. Only this format sets it.
        ShowSelectDrucker = True

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.NadelDrucker Then
        destin = combit.Reporting.LlPrintMode.Export
        llLIST.ExportOptions.Add("Export.Target", "TTY")
        llLIST.ExportOptions.Add("TTY.Emulation", "ESC/P")

        llLIST.ExportOptions.Add("TTY.AdvanceAfterPrint", "FormFeed")
        ' EinExportPfad is used as given for the TTY destination. It is not split into directory
        ' and file, and no path is returned.
        llLIST.ExportOptions.Add("TTY.Destination", EinExportPfad)

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.PreviewControl Then
        destin = combit.Reporting.LlPrintMode.DisplayPreview + combit.Reporting.LlPrintMode.NoCancelDialog
        ' hier sind zwei Möglichkeiten denkbar:
        '
        ' 1. die Vorschau-Control wird vor dem Aufruf bereits fertig gemacht und gezeichnet
        '    und als Variable einfach übergeben (wäre erstrebenswert)
        ' 2 die Vorschau-Control wird anhand der übergebenen Parameter gezeichnet und dann übergeben.
        '
        ' Da wir in der Regel aber immer dieselbe Routine nutzen, um Formulare zu erstellen,
        ' sei es in der Vorschau oder eben auch in der Immediatevorschau,
        ' muß auch die Variable 1 gefüllt sein. Das erfolt durch den Anwender üblicherweise
        ' über die geerbte Formular-Klasse. Da die PreviewControlvariable aber global wert sein soll,
        ' klappt das im Moment noch nicht so gut.
        '
        ' daher immer 2 als Workkaround bis hier eine bessere Lösung gefunden wurde.
        If EinPreviewControl Is Nothing Then
          ' No control was supplied, so an own DRPREVIEWCONTROL is built with the same project
          ' settings and data source and shown after Print.
          frmLLPriViewEIGEN = New DRPREVIEWCONTROL

          frmLLPriViewEIGEN.EinProjektArt = EinProjektArt
          frmLLPriViewEIGEN.EinAutoMasterMode = EinAutoMasterMode
          frmLLPriViewEIGEN.EinVorlagenName = EinVorlagenName

          ' 01:   die Datenzuweisung
          If Not EinDataSourceDataSet Is Nothing Then
            frmLLPriViewEIGEN.EinLLdsDruck = EinDataSourceDataSet
            frmLLPriViewEIGEN.EinDataMember = EinDataMember
          ElseIf Not EinDataSourceDataTable Is Nothing Then
            frmLLPriViewEIGEN.EinLLdtDruck = EinDataSourceDataTable
          ElseIf Not EinDataSourceDataView Is Nothing Then
            frmLLPriViewEIGEN.EinLLdvDruck = EinDataSourceDataView
          End If


          ' Print renders into llpcPGM of this form.
          llLIST.PreviewControl = frmLLPriViewEIGEN.llpcPGM
        Else
          ' A supplied control is filled but not shown, closed or disposed here. The caller owns
          ' it.
          llLIST.PreviewControl = EinPreviewControl
        End If

      ElseIf EinAusgabeFormat = CLSAusgabeFormat.VorschauMitExport Then
        destin = combit.Reporting.LlPrintMode.Export
        ' The preview is produced through the export path with target PRV, so destin is Export
        ' rather than DisplayPreview.
        llLIST.ExportOptions.Add("Export.Target", "PRV")

        llLIST.Core.LlSetOption(combit.Reporting.LlOption.PRV_MODE, combit.Reporting.Metadata.LlPreview.CreateSimple) ' Export options are available


      Else ' Standardvorschau
        destin = combit.Reporting.LlPrintMode.DisplayPreview
        llLIST.Core.LlSetOption(combit.Reporting.LlOption.PRV_MODE, combit.Reporting.Metadata.LlPreview.CreateSimple) ' Export options are available
      End If

      If iBSVariable.GLDLLVar.LL_MitDebug = True Then
        llLIST.Debug = combit.Reporting.LlDebug.Enabled
      End If
      If iBSVariable.GLDLLVar.LL_Printerless = True Then ' geht nur auf Einstellungseben
        llLIST.Printerless = iBSVariable.GLDLLVar.LL_Printerless
      End If
      ' First print run, for the format chosen above. The data source and export options stay on
      ' llLIST for the extra runs below.
      llLIST.Print(EinProjektArt, EinPfadLLVorlage, False, destin, combit.Reporting.LlBoxType.EmptyWait, "Druckaufbereitung läuft ...", ShowSelectDrucker, dirTemp)

      ' Shown only after Print, so the pages are already in the control. ShowDialog blocks until
      ' the user closes the form.
      If EinAusgabeFormat = CLSAusgabeFormat.PreviewControl AndAlso EinPreviewControl Is Nothing Then
        ' EinPreviewControl = nothing => wir haben selber eine erstellt,
        ' da müssen wir auch selber was drauß machen und anzeigen,
        ' sonst bleibt das Fenster leer
        frmLLPriViewEIGEN.ShowDialog()
      End If

      ' Extra PDF copy. For the formats not listed, an EinExportPfad ending in .pdf in any case
      ' leads to a second, silent run that writes that PDF. Example: Vorschau with
      ' "D:\Druck\Liste.pdf" shows the preview and then writes D:\Druck\Liste.PDF. XLS ignores the
      ' path for its own file, so there the path only serves this copy.
      If EinAusgabeFormat <> CLSAusgabeFormat.PDF AndAlso
         EinAusgabeFormat <> CLSAusgabeFormat.PDFAusgabe AndAlso
         EinAusgabeFormat <> CLSAusgabeFormat.TIFFAusgabe AndAlso
         EinAusgabeFormat <> CLSAusgabeFormat.StandardDrucker AndAlso
         EinAusgabeFormat <> CLSAusgabeFormat.DruckerAuswahlDialog AndAlso
         EinExportPfad.ToUpper.EndsWith(".PDF") Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions("Export.Target") = "PDF"
        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions("Export.Quiet") = "1"
        llLIST.ExportOptions("Export.ShowResult") = "0"
        ' path
        llLIST.ExportOptions("Export.Path") = Path.GetDirectoryName(EinExportPfad)
        llLIST.ExportOptions("Export.File") = Path.GetFileNameWithoutExtension(EinExportPfad) & ".PDF"
        llLIST.Print(EinProjektArt, EinPfadLLVorlage, False, destin, combit.Reporting.LlBoxType.EmptyWait, "Erzeuge zusätzliche PDF-Datei für die Druckverwaltung. Bitte warten ...", False, dirTemp)
      End If

      ' The archive copy runs after all other output for every format that reaches this point,
      ' using the same template and data. The file name is the user, an underscore and a
      ' yyyyMMdd_HHmmss timestamp, so two runs by one user in the same second get the same name.
      If DMS_STARKE_AutoArchiv Then
        destin = combit.Reporting.LlPrintMode.Export
        ' type
        llLIST.ExportOptions("Export.Target") = "PDF"
        ' Don't show dialogue box with success message etc.
        llLIST.ExportOptions("Export.Quiet") = "1"
        llLIST.ExportOptions("Export.ShowResult") = "0"
        ' path
        llLIST.ExportOptions("Export.Path") = iBSVariable.GLDLLVar.STARKE_AUTOARCHIVVERZ
        llLIST.ExportOptions("Export.File") = iBSVariable.GLDLLVar.Benutzer & "_" & GLModule.ZeitMarke().ToString("yyyyMMdd_HHmmss") & ".PDF"
        llLIST.Print(EinProjektArt, EinPfadLLVorlage, False,
                    destin,
                    combit.Reporting.LlBoxType.EmptyWait, "Erzeuge zusätzliche PDF-Datei für die Autoarchivierung. Bitte warten ...", False, dirTemp)
      End If


      ' Reached only after all print runs finished without an exception.
      LLStarten = True
      Exit Function
    Catch ex As Exception
      Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
    Finally
      If Not llLIST Is Nothing Then
        llLIST.Dispose()
      End If
      If Not frmLLPriViewEIGEN Is Nothing Then
        ' Closed and disposed here, so the own form lives only for this run.
        frmLLPriViewEIGEN.Close()
        frmLLPriViewEIGEN.Dispose()
      End If
    End Try
  End Function

#End Region

#End Region
#Region "New,...Public"
  ''' <summary>
  ''' Intialisiert die Klasse
  ''' </summary>
  Public Sub New()
    ' InitCLS runs before anything else, so by default email is off, archiving is off and XLS goes
    ' to one sheet.
    InitCLS()
  End Sub


  ''' <summary>
  ''' Intialisiert die Klasse
  ''' </summary>
  Public Sub New(ByVal ue_VorlagenName As String)
    InitCLS()
    ' EinVorlagenName is only passed on to an own preview form. The template file itself comes
    ' from Starten.
    EinVorlagenName = ue_VorlagenName
  End Sub

  ''' <summary>
  ''' übernimmt die Werte für den Emailversand, der dann stattfindet,
  ''' wenn die Eigenschaft EmailVersand auf True steht.
  ''' Ist der Verand nicht gestartet, so ist auch keine Email-Eigenschaft relevant
  ''' </summary>
  ''' <param name="ue_EmailVersand">die obere Struktur mit den entsprechenden Werten giltig für den Versand</param>
  ''' <remarks>öffentlich</remarks>
  Public Function InitEmailVersand(ByVal ue_EmailVersand As structEmailVersand) As Boolean
    ' Copied field by field, so later changes to the caller's structure have no effect.
    EmailVersand.EmailVersand = ue_EmailVersand.EmailVersand
    EmailVersand.EmailVersandArt = ue_EmailVersand.EmailVersandArt
    EmailVersand.EmailEmpfaenger = ue_EmailVersand.EmailEmpfaenger
    EmailVersand.EmailCC = ue_EmailVersand.EmailCC
    EmailVersand.EmailBCC = ue_EmailVersand.EmailBCC
    EmailVersand.EmailBetreff = ue_EmailVersand.EmailBetreff
    EmailVersand.EmailText = ue_EmailVersand.EmailText
    EmailVersand.EmailMitDialog = ue_EmailVersand.EmailMitDialog
    EmailVersand.EmailXMAPI = ue_EmailVersand.EmailXMAPI
  End Function

  ''' <summary>
  ''' übernimmt die Vorschau-Control, die verwendet wird,
  ''' wenn die Eigenschaft EinAusgabeFormat auf CLSAusgabeFormat.PreviewControl steht.
  ''' </summary>
  ''' <remarks>öffentlich</remarks>
  Public Function InitPreviewControl(ByVal ue_PreviewControl As combit.Reporting.ListLabelPreviewControl) As Boolean
    ' Stored by reference and used for every later run with format PreviewControl. Passing Nothing
    ' brings back the own preview form.
    EinPreviewControl = ue_PreviewControl
  End Function

  ''' <summary>
  ''' übernimmt die Parameter für einen optional später stattfindenden
  ''' XLS-Export.
  ''' </summary>
  ''' <param name="ue_XLSAusgabe">Parameter, die die Struktur übernommen haben</param>
  Public Function InitXLSAusgabe(ByVal ue_XLSAusgabe As structXLSAusgabe) As Boolean
    XLSAusgabe.AllPagesOneSheet = ue_XLSAusgabe.AllPagesOneSheet

  End Function

#Region "Sonderstarter"

  ''' <summary>
  ''' schaltet die automatische Archivierung nach Starke ein:
  ''' bei jeder Ausgabe wird zusätzlich eine PDF im
  ''' Verzeichnis für die automatische Archivierung erzeugt.
  ''' </summary>
  Public Function MitDMS_Starke_AutoArchiv() As Boolean
    ' Nothing in this class switches it off again, so it applies to every later Starten call on
    ' this instance.
    DMS_STARKE_AutoArchiv = True
  End Function


  ''' <summary>
  ''' an dieser Stelle beginnt die Ausgabeaufbereitung für LL für alle möglichen Ausgaben
  ''' </summary>
  ''' <param name="ue_LicensingInfo">die LLKulisse für die einzelnen Listen</param>
  ''' <param name="ue_Benutzer">User, der die Listen druckt</param>
  ''' <param name="ue_PfadLLVorlage">Vorlage für die Ausgabestellung</param>
  ''' <param name="ue_DataSourceDataSet">DataSet: die Datenquelle der Ausgabe</param>
  ''' <param name="ue_DataMember">Datenmenmber (data.table) der Ausgabe</param>
  ''' <param name="ue_ProjektArt">NoProject, ListProject, LabelProject</param>
  ''' <param name="ue_AutoMasterMode">kein, drucke nockten, drucke nur den WErt einmal aus</param>
  ''' <param name="ue_AusgabeFormat">Enum der möglichen Ausgabearten</param>
  ''' <param name="ue_ExportPfad">bei einem Export erhält LL hier das passende Export-Verzeichnis,
  ''' angegeben mit dem gewünschten File (Extension enthalten)</param>
  Public Function Starten(ByVal ue_LicensingInfo As String,
                           ByVal ue_Benutzer As String,
                           ByVal ue_PfadLLVorlage As String,
                           ByVal ue_DataSourceDataSet As DataSet,
                           ByVal ue_DataMember As String,
                           ByVal ue_ProjektArt As combit.Reporting.LlProject,
                           ByVal ue_AutoMasterMode As combit.Reporting.LlAutoMasterMode,
                           ByVal ue_AusgabeFormat As CLSAusgabeFormat,
                           Optional ByRef ue_ExportPfad As String = "") As Boolean
    EinLicensingInfo = ue_LicensingInfo
    EinBenutzer = ue_Benutzer
    EinPfadLLVorlage = ue_PfadLLVorlage
    EinDataSourceDataSet = ue_DataSourceDataSet
    EinDataMember = ue_DataMember
    ' The other two sources are cleared so that LLStarten uses the DataSet.
    EinDataSourceDataTable = Nothing
    EinDataSourceDataView = Nothing

    EinProjektArt = ue_ProjektArt
    EinAutoMasterMode = ue_AutoMasterMode
    EinAusgabeFormat = ue_AusgabeFormat
    EinExportPfad = ue_ExportPfad

    Starten = LLStarten()
    ' RueckExportPfad is not cleared between calls. On a reused instance, a path from an earlier
    ' run can come back here when this run creates none.
    If RueckExportPfad <> "" Then
      ue_ExportPfad = RueckExportPfad
    End If
  End Function

  ''' <summary>
  ''' an dieser Stelle beginnt die Ausgabeaufbereitung für LL für alle möglichen Ausgaben
  ''' </summary>
  ''' <param name="ue_LicensingInfo">die LLKulisse für die einzelnen Listen</param>
  ''' <param name="ue_Benutzer">User, der die Listen druckt</param>
  ''' <param name="ue_PfadLLVorlage">Vorlage für die Ausgabestellung</param>
  ''' <param name="ue_DataSourceDataTable">Tabelle mit den Daten</param>
  ''' <param name="ue_ProjektArt">NoProject, ListProject, LabelProject</param>
  ''' <param name="ue_AutoMasterMode">kein, drucke nockten, drucke nur den WErt einmal aus</param>
  ''' <param name="ue_AusgabeFormat">Enum der möglichen Ausgabearten</param>
  ''' <param name="ue_ExportPfad">bei einem Export erhält LL hier das passende Export-Verzeichnis,
  ''' angegeben mit dem gewünschten File (Extension enthalten)</param>
  Public Function Starten(ByVal ue_LicensingInfo As String,
                           ByVal ue_Benutzer As String,
                           ByVal ue_PfadLLVorlage As String,
                           ByVal ue_DataSourceDataTable As DataTable,
                           ByVal ue_ProjektArt As combit.Reporting.LlProject,
                           ByVal ue_AutoMasterMode As combit.Reporting.LlAutoMasterMode,
                           ByVal ue_AusgabeFormat As CLSAusgabeFormat,
                           ByRef ue_ExportPfad As String) As Boolean
    EinLicensingInfo = ue_LicensingInfo
    EinBenutzer = ue_Benutzer
    EinPfadLLVorlage = ue_PfadLLVorlage
    ' The DataSet and data member are cleared, so LLStarten uses the table with an empty
    ' DataMember.
    EinDataSourceDataSet = Nothing
    EinDataMember = ""
    EinDataSourceDataTable = ue_DataSourceDataTable
    EinDataSourceDataView = Nothing

    EinProjektArt = ue_ProjektArt
    EinAutoMasterMode = ue_AutoMasterMode
    EinAusgabeFormat = ue_AusgabeFormat
    EinExportPfad = ue_ExportPfad

    Starten = LLStarten()
    If RueckExportPfad <> "" Then
      ue_ExportPfad = RueckExportPfad
    End If

  End Function

  ''' <summary>
  ''' an dieser Stelle beginnt die Ausgabeaufbereitung für LL für alle möglichen Ausgaben
  ''' </summary>
  ''' <param name="ue_LicensingInfo">die LLKulisse für die einzelnen Listen</param>
  ''' <param name="ue_Benutzer">User, der die Listen druckt</param>
  ''' <param name="ue_PfadLLVorlage">Vorlage für die Ausgabestellung</param>
  ''' <param name="ue_DataSourceDataView">Dataview mit den Daten</param>
  ''' <param name="ue_ProjektArt">NoProject, ListProject, LabelProject</param>
  ''' <param name="ue_AutoMasterMode">kein, drucke nockten, drucke nur den WErt einmal aus</param>
  ''' <param name="ue_AusgabeFormat">Enum der möglichen Ausgabearten</param>
  ''' <param name="ue_ExportPfad">bei einem Export erhält LL hier das passende Export-Verzeichnis,
  ''' angegeben mit dem gewünschten File (Extension enthalten)</param>
  Public Function Starten(ByVal ue_LicensingInfo As String,
                           ByVal ue_Benutzer As String,
                           ByVal ue_PfadLLVorlage As String,
                           ByVal ue_DataSourceDataView As DataView,
                           ByVal ue_ProjektArt As combit.Reporting.LlProject,
                           ByVal ue_AutoMasterMode As combit.Reporting.LlAutoMasterMode,
                           ByVal ue_AusgabeFormat As CLSAusgabeFormat,
                           ByVal ue_ExportPfad As String) As Boolean
    EinLicensingInfo = ue_LicensingInfo
    EinBenutzer = ue_Benutzer
    EinPfadLLVorlage = ue_PfadLLVorlage
    EinDataSourceDataSet = Nothing
    EinDataMember = ""
    EinDataSourceDataTable = Nothing
    EinDataSourceDataView = ue_DataSourceDataView

    EinProjektArt = ue_ProjektArt
    EinAutoMasterMode = ue_AutoMasterMode
    EinAusgabeFormat = ue_AusgabeFormat
    ' ue_ExportPfad is ByVal in this overload, so the path assigned below does not reach the
    ' caller.
    EinExportPfad = ue_ExportPfad

    Starten = LLStarten()
    If RueckExportPfad <> "" Then
      ue_ExportPfad = RueckExportPfad
    End If

  End Function

#End Region

#End Region
End Class
