' Designer-generated partial form derived from iBSForm that declares two text editors and one
' check editor.
Imports VS.TOOLS.Win.iBSTRACE
Imports CYLARIA.ENTW.iBS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the partial class attach to these controls with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents utePHOENIX_Aufruf As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkPHOENIX As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents utetabyaBEWMG_fromtabya As CYLARIA.ENTW.iBS.iBSuTextEditor

#Region "Variablen"
#End Region

End Class
