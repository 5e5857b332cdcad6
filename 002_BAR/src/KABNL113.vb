Imports combit
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABNL113
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The check skips the finalizer path, where disposing is False and managed objects must not be
    ' touched. It also covers a form whose designer created no container components, so components
    ' can be Nothing.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' The base cleanup runs on both paths and after the components, so the form's own handle is
    ' released last.
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

#Disable Warning IDE1006 ' Naming Styles

  '#######################################################################################################
  '# PRIVATE CLASS DECLARATIONS
  '#######################################################################################################
  ''' <summary>
  ''' An OdbcTransaction belongs to the connection that began it, so this one field can cover work
  ''' on only one of the two connections above. Every command enlisted in it must use that same
  ''' connection.
  ''' </summary>
  Private transPGM As Odbc.OdbcTransaction

  ''' <summary>
  ''' The command builder derives the insert, update and delete commands from its adapter's select
  ''' command. That select must return a primary key or unique column, or Update fails for changed
  ''' rows. If the select command changes, the builder must refresh its commands before the next
  ''' Update.
  ''' </summary>
  Private cbKABPOS As Odbc.OdbcCommandBuilder

  Private cbOKABPOS As Odbc.OdbcCommandBuilder

  Private cbKABPON As Odbc.OdbcCommandBuilder

  Private cbKABPOT As Odbc.OdbcCommandBuilder

  Private cbKABPOV As Odbc.OdbcCommandBuilder


  Private cbKABTL As Odbc.OdbcCommandBuilder

  Private cbKABEKT As Odbc.OdbcCommandBuilder

  Private cbKABMEK As Odbc.OdbcCommandBuilder

  Private cbKABMED As Odbc.OdbcCommandBuilder

  '07.12.2018
  Private cbKABKTM As Odbc.OdbcCommandBuilder

  '25.01.2022
  Private cbKABGOZ As Odbc.OdbcCommandBuilder


#Enable Warning IDE1006 ' Naming Styles

End Class
