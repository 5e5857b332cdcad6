''' <summary>
''' Shows the RTF test text of a position (kabpos_write in RTF test mode) in RTF_LANG.
''' </summary>
Public Class Frm_rtf
    Inherits System.Windows.Forms.Form

    Friend WithEvents RTF_LANG As New System.Windows.Forms.RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True}

    Public Sub New()
        Me.Text = "RTF_LANG"
        Me.Size = New System.Drawing.Size(800, 600)
        Me.Controls.Add(RTF_LANG)
    End Sub
End Class
