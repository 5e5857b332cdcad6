' Opens the List & Label report designer for KAL350 on the template file passed in _vorlage, with
' LLDRUCK as data and KOPF as the main data member. If creating or licensing the designer object
' fails, the error goes to GL.Fehlermeldung and the method returns without a dialog. Any later
' designer failure is shown to the user through the shared ASK dialog, and the object is disposed
' in both cases.
Imports System.Data
Imports iBSGLModule.Subs
Imports telleRio.DAO
Imports telleRio.DAO.Settings
Imports telleRio.Print
Imports telleRio.Print.XSL
Imports telleRio.Print.PREVIEW
Imports telleRio.Print.Info
Imports telleRio.Import
Imports telleRio.DAO.Winsteps
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL.UFModule
Imports GL.MODULVAR
Imports GL.STRINGMODULE
Imports GL.DATUMMODUL
Imports GL.STAMMTABELLENMODULE

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Listlabel"

    '------------------------------------------------------------------------------
    '   Aufrufen des Designers
    '------------------------------------------------------------------------------
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        ' Declared outside the Try blocks so the Finally clause can dispose it, even when setup or
        ' design fails.
        Dim _LL As combit.Reporting.ListLabel = Nothing

        Try

            ' The inner Try keeps construction and licensing errors apart from designer errors,
            ' and Exit Sub still runs the outer Finally.
            Try
                _LL = New combit.Reporting.ListLabel
                _LL.LicensingInfo = GL.iBSVariable.GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim hf As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try

            _LL.CompressStorage = True
            _LL.DataSource = LLDRUCK
            _LL.DataMember = "KOPF"
            ' Tables related to KOPF are offered as fields of the KOPF record instead of as
            ' separate lists.
            _LL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
            _LL.AutoDialogTitle = "Vorlagen-Name: KAL350..."
            _LL.AutoProjectType = combit.Reporting.LlProject.List
            _LL.AutoProjectFile = _vorlage
            ' The template path is already fixed by _vorlage, so the designer opens it without a
            ' file selection dialog first.
            _LL.AutoShowSelectFile = False
            _LL.Design()

        Catch ex As Exception
            ' ASKText is rebuilt from empty so no text from an earlier dialog stays in it; only T0
            ' holds the error message, and B0 is the only button.
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Finally
            If Not (_LL Is Nothing) Then _LL.Dispose()
        End Try
    End Sub

#End Region


End Class
