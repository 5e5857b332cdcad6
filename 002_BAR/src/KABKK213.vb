<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsm_KAL268 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ANZ_PO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These separators are typed without a namespace and this file has no Imports statements. They
    ''' compile only while System.Windows.Forms is imported for the whole project.
    ''' </summary>
    Friend WithEvents ToolStripSeparator35 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator37 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator38 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator39 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator40 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator41 As ToolStripSeparator

    ''' <summary>
    ''' Calling Fill again on a DataTable adds the fetched rows to the ones already there. Rows are
    ''' replaced rather than doubled only when the table has a primary key, so a reload without
    ''' Clear can list each position twice.
    ''' </summary>
    Dim dtKABPOA As DataTable
    Dim BAUAKTE_PROJEKT As String
    Dim k2_koa As String
    Dim k3_koa As String
    Dim k4_koa As String
    Dim k5_koa As String
    Dim k6_koa As String
    Dim k7_koa As String
    Dim k8_koa As String
    Dim k9_koa As String
    Dim k2_bez As String
    Dim k3_bez As String
    Dim k4_bez As String
    Dim k5_bez As String
    Dim k6_bez As String
    Dim k7_bez As String
    Dim k8_bez As String
    Dim k9_bez As String
    Dim k2_zuf As Decimal
    Dim k3_zuf As Decimal
    Dim k4_zuf As Decimal
    Dim k5_zuf As Decimal
    Dim k6_zuf As Decimal
    Dim k7_zuf As Decimal
    Dim k8_zuf As Decimal
    Dim k9_zuf As Decimal
    Dim k2_ein As Decimal
    Dim k3_ein As Decimal
    Dim k4_ein As Decimal
    Dim k5_ein As Decimal
    Dim k6_ein As Decimal
    Dim k7_ein As Decimal
    Dim k8_ein As Decimal
    Dim k9_ein As Decimal
    Dim tl_nr_ As Integer
    Dim ek_fak As Decimal
    Dim gs_fak As Decimal
    Dim k2_akt As Boolean
    Dim k3_akt As Boolean
    Dim k4_akt As Boolean
    Dim k5_akt As Boolean
    Dim k6_akt As Boolean
    Dim k7_akt As Boolean
    Dim k8_akt As Boolean
    Dim k9_akt As Boolean
    Dim gp_ein As Decimal
    Dim ek_alt As Decimal
    Dim ek_neu As Decimal
    Dim ep_alt As Decimal
    Dim ep_neu As Decimal
    Private start_t5 As String
    Private start_s4 As String
    Private start_t4 As String
    Private start_t3 As String
    Private start_s2 As String
    Private start_t2 As String
    Private start_t1 As String
    Private gp1 As Decimal
    Private gp2 As Decimal
    Private gp3 As Decimal
    Private gp4 As Decimal
    Private gp5 As Decimal
    Private gpg As Decimal

End Class
