' Builds a RichTextBox that fills the control, with a toolbar docked above it. One handler takes
' every toolbar click: the text is edited in place (copy, paste, bullets), loaded from or saved to
' an RTF file, or printed. The PDF button instead hands the whole control to RenderPDF
' subscribers. This class never reads the public placement fields or Zoom after their initial
' values; ZoomFactor goes straight to the text box.
Namespace RichTextBoxExtension

    ''' <summary>
    ''' A text box with a toolbar that PDFControl lays over a page. The PDF button raises RenderPDF,
    ''' and PDFControl then stamps the text onto the page. The percentages keep the box's place on
    ''' the page when the panel is resized.
    ''' </summary>
    Public Class RichTextBoxEx
        Inherits UserControl

        ''' <summary>
        ''' Raised only from the toolbar handler, with the box itself as sender, so a handler
        ''' reaches the clicked box's rtb and placement fields.
        ''' </summary>
        Public Event RenderPDF(ByRef sender As RichTextBoxEx)

        Public WithEvents rtb As New RichTextBox With {.Dock = DockStyle.Fill}
        Private WithEvents ToolBar As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        Public WithEvents OpenToolStripButton As New ToolStripButton("Open")
        Public WithEvents SaveToolStripButton As New ToolStripButton("Save")
        Public WithEvents PrintToolStripButton As New ToolStripButton("Print")
        Public WithEvents CopyToolStripButton As New ToolStripButton("Copy")
        Public WithEvents PasteToolStripButton As New ToolStripButton("Paste")
        Public WithEvents BulletsToolStripButton As New ToolStripButton("Bullets")
        Public WithEvents PDFToolStripButton As New ToolStripButton("PDF")

        ''' <summary>
        ''' Held only; nothing in this class reads or changes them.
        ''' </summary>
        Public PDFIndexName As String = ""
        Public ShowControlOnPDFPage As Integer
        Public Top_Percent, Left_Percent, Width_Percent, Height_Percent As Double
        Public Creation_MotherHeight As Integer
        Public Zoom As Single = 1.0!

        Public Sub New()
            ToolBar.Items.AddRange(New ToolStripItem() {OpenToolStripButton, SaveToolStripButton, PrintToolStripButton, CopyToolStripButton, PasteToolStripButton, BulletsToolStripButton, PDFToolStripButton})
            Controls.Add(rtb)
            ' Docking is laid out from the last added control back to the first. Adding ToolBar
            ' after rtb places the toolbar first, so the Fill box takes only the space below it.
            Controls.Add(ToolBar)
        End Sub

        Public ReadOnly Property ToolBarHeight() As Integer
            Get
                Return ToolBar.Height
            End Get
        End Property

        ''' <summary>
        ''' Maps to rtb.ZoomFactor and is independent of the Zoom field.
        ''' </summary>
        Public Property ZoomFactor() As Single
            Get
                Return rtb.ZoomFactor
            End Get
            Set(ByVal value As Single)
                rtb.ZoomFactor = value
            End Set
        End Property

        ''' <summary>
        ''' Items are matched by reference, not caption, so renaming a button does not change what
        ''' it does.
        ''' </summary>
        Private Sub ToolBar_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles ToolBar.ItemClicked
            If e.ClickedItem Is PDFToolStripButton Then
                RaiseEvent RenderPDF(Me)
            ElseIf e.ClickedItem Is CopyToolStripButton Then
                rtb.Copy()
            ElseIf e.ClickedItem Is PasteToolStripButton Then
                rtb.Paste()
            ElseIf e.ClickedItem Is BulletsToolStripButton Then
                rtb.SelectionBullet = Not rtb.SelectionBullet
            ElseIf e.ClickedItem Is OpenToolStripButton Then
                Using d As New OpenFileDialog With {.Filter = "RTF|*.rtf"}
                    ' A cancelled dialog leaves the text untouched; LoadFile and SaveFile given
                    ' only a path read and write RTF.
                    If d.ShowDialog() = DialogResult.OK Then rtb.LoadFile(d.FileName)
                End Using
            ElseIf e.ClickedItem Is SaveToolStripButton Then
                Using d As New SaveFileDialog With {.Filter = "RTF|*.rtf"}
                    If d.ShowDialog() = DialogResult.OK Then rtb.SaveFile(d.FileName)
                End Using
            ElseIf e.ClickedItem Is PrintToolStripButton Then
                Using p As New Printing.PrintDocument
                    ' Only the plain Text is drawn, in the box's Font, inside the margins.
                    ' HasMorePages is never set, so one page is printed.
                    AddHandler p.PrintPage, Sub(s, a) a.Graphics.DrawString(rtb.Text, rtb.Font, Brushes.Black, a.MarginBounds)
                    p.Print()
                End Using
            End If
        End Sub

    End Class

End Namespace
