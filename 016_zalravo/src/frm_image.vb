' Displays an image whose bytes come from frm_jalrinex in a picture box, with that form's row
' number beside it. It also toggles three save flags stored on frm_jalrinex, and each button's
' caption follows its flag. A timer can cycle the picture box through ImageList1, and
' bt_show_image stops that timer. Because the flags live on frm_jalrinex, their state persists
' after this form closes.
Imports System.Drawing.Imaging
Imports System.IO

Public Class frm_image
    Dim oimage As New bild

    Private Sub frm_image_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any failure here, such as a buffer that does not decode as an image, jumps to the
            ' catch, which shows a message and leaves the picture box and row number unset.
            oimage.picture = Image.FromStream(New System.IO.MemoryStream(frm_jalrinex.image_buffer_LV))

            Dim format As ImageFormat
            format = oimage.picture.RawFormat
            Dim ms As New MemoryStream()
            oimage.picture.Save(ms, format)
            PB_Projekt_bilder.Image = oimage.picture

            tb_ZEILEN_NR.Text = frm_jalrinex.ZEILEN_NR.ToString
        Catch ex As Exception
            MsgBox("Imageumwandlung", MsgBoxStyle.Information, "Image")
        End Try
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Because the index is Static, it keeps its value across ticks, so the first tick already
        ' moves to index 1; with 3 images the ticks show indices 1, 2, 0, 1.
        Static iImgIndex As Integer = 0

        ' go to next index
        Try
            ' With an empty list, Mod by zero throws, and the tick exits without changing the
            ' picture.
            iImgIndex = (iImgIndex + 1) Mod (ImageList1.Images.Count)
        Catch ex As Exception
            Exit Sub
        End Try

        PB_Projekt_bilder.Image = ImageList1.Images(iImgIndex)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_show_image.Click
        Timer.Stop()
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub bt_db_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_db.Click
        bt_db_ini()
    End Sub
    ''' <summary>
    ''' It inverts the shared flag and sets the caption for the new state, and the same happens
    ''' whether the click handler runs it or it is called directly.
    ''' </summary>
    Public Sub bt_db_ini()
        If frm_jalrinex.image_in_db_speichern Then
            frm_jalrinex.image_in_db_speichern = False
            bt_db.Text = "als Datei speichern"
        Else
            frm_jalrinex.image_in_db_speichern = True
            bt_db.Text = "in Datenbank Datei speichern"
        End If
    End Sub
    Private Sub bt_as_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_as.Click
        bt_as_ini()
    End Sub
    Public Sub bt_as_ini()
        If frm_jalrinex.image_alle_speichern Then
            frm_jalrinex.image_alle_speichern = False
            bt_as.Text = "Alle Bilder speichern"
        Else
            frm_jalrinex.image_alle_speichern = True
            bt_as.Text = "Auswahl zum speichern"
        End If
    End Sub
    Private Sub bt_ns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ns.Click
        bt_ns_ini()
    End Sub
    Public Sub bt_ns_ini()
        If frm_jalrinex.image_nichts_speichern Then
            frm_jalrinex.image_nichts_speichern = False
            bt_ns.Text = "Bilder speichern"
        Else
            frm_jalrinex.image_nichts_speichern = True
            bt_ns.Text = "keine Bilder speichern"
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_no_show.Click
        ' It clears the shared image_zeigen flag before closing, while Button1 closes without
        ' touching it.
        frm_jalrinex.image_zeigen = False
        Me.Close()
    End Sub
End Class
