''' <summary>
''' Shows the release information that optionen_help_wr wrote beside the program
''' (frm_jalrinex.jalrinex_optionen_help_pfad); opened from jalrinex_info.
''' </summary>
Public Class frm_release
    Inherits System.Windows.Forms.Form

    Friend WithEvents tb_release As New System.Windows.Forms.TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}

    Public Sub New()
        Me.Text = "Releaseinformationen"
        Me.Size = New System.Drawing.Size(800, 600)
        Me.Controls.Add(tb_release)
    End Sub

    Private Sub frm_release_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the file is absent, the box stays empty and no error is shown.
        If System.IO.File.Exists(frm_jalrinex.jalrinex_optionen_help_pfad) Then
            ' Read with Encoding.Default, so characters outside ASCII appear correctly only if the
            ' file uses that same encoding.
            tb_release.Text = System.IO.File.ReadAllText(frm_jalrinex.jalrinex_optionen_help_pfad, System.Text.Encoding.Default)
        End If
    End Sub
End Class
