<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Runs only on explicit disposal, because during finalization the contained components may
        ' already be finalized. components stays Nothing when the designer placed no
        ' container-hosted component on the form.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This sits outside the If so the base form always releases its own handle and child
        ' controls, whether or not components exists.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' While this transaction is pending, every command on its connection must have its Transaction
    ''' property set to it, or the ODBC provider refuses to execute the command.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction


    ''' <summary>
    ''' Decimal keeps sums of these totals free of binary floating-point rounding; for example, 0.1
    ''' + 0.2 gives exactly 0.3 here, where Double would not.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

End Class
