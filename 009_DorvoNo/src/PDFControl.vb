Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports DorvoNo.RichTextBoxExtension
Imports System.Drawing.Printing
Imports SelravioCreateCOMObject
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class PDFControl
    Implements System.Windows.Forms.IMessageFilter
    Implements DorvoNo.iPDFControl

    ' <summary>
    ' this is the FactoryClassGuid for the COM Object
    ' </summary>
    Public Const ClassId As String = "086B754E-4DBB-4b3e-AA41-85188AD6EEAA"

    ' <summary>
    ' this is the InteferaceGuid for the COM Object
    ' </summary>
    Public Const InterfaceId As String = "4CC89BB2-7DF2-468e-92D5-804E2DDF2D7A"

    ' <summary>
    ' this is the EventsGuid for the COM Object
    ' </summary>
    Public Const EventsId As String = "9E55BFA7-1C75-4835-9829-A8610C99F59A"

    ''' <summary>
    ''' Last byte array given to the MemVariant setter. It is the source when PDFFile is set to
    ''' "mem" or a "mem" document is printed, and the getter falls back to it when the pdf object
    ''' returns too few bytes. SignDocument replaces it with an empty array.
    ''' </summary>
    Private Mem_variant As Byte()
    ''' <summary>
    ''' Raised with the page number and page count whenever HScrollBar1's value changes, and also
    ''' after DeletePage, InsertDocument, InsertPage and Render_PDF.
    ''' </summary>
    Public Event PageOF(ByVal CurrentPage As Integer, ByVal AllPages As Integer)
    ''' <summary>
    ''' Raised at the end of NewPage, after the page-bound child controls have been shown or hidden
    ''' for the page now on screen.
    ''' </summary>
    Public Event PageRendered(ByVal CurrentPage As Integer, ByVal AllPages As Integer)
    ''' <summary>
    ''' Raised when SaveTo writes to a path that differs from PDFPath, ignoring case, or when the
    ''' pdf object reports a new name; PDFPath takes the new name right after.
    ''' </summary>
    Public Event GotNewFileName(ByVal TheNewFileName As String)
    ' <summary>
    ' Occurs if the MouseUpEvent has been fired on a Usercontrol
    ' This can be used to select a TextBox for example
    ' </summary>
    Public Event PDF_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    ''' <summary>
    ''' Raised by a double-click on Panel1 while PDFPath is blank, in place of paging.
    ''' </summary>
    Public Event PDF_DoubeClickOnEmptyDoc(ByVal sender As Object, ByVal e As MouseEventArgs)
    ' <summary>
    ' If the Mouse hovers over an area showing a RTB which has a Adornment
    ' then we need to inform the PDF-Usercontrol to set the mouse pointer
    ' </summary>
    Public Event Set_AdornmentCursor(ByVal c_Type As Integer)
    ''' <summary>
    ''' Raised both when the mouse enters Panel1 and when it hovers there.
    ''' </summary>
    Public Event MouseIn()
    ''' <summary>
    ''' Raised on a right-button release while a selection box exists. The point is in control
    ''' coordinates (panel Y plus Panel1.Top) and the box is in panel coordinates.
    ''' </summary>
    Public Event MouseInBox(ByVal Posi As System.Drawing.Point, ByVal Box As RectangleF)
    ' <summary>
    ' Will be called if the whole Document is encrypted
    ' </summary>
    Public Event DocumentIsEncrypted()
    ''' <summary>
    ''' Relays the pdf object's OpenPass event, but only for a non-empty password.
    ''' </summary>
    Public Event Open_Pass(ByVal thePass As String)
    ' <summary>
    ' Will be called if the Document is not encrypted
    ' </summary>
    Public Event DocumentIsNotEncrypted()
    ''' <summary>
    ''' Raised after Render_PDF has stamped a text box into the page and redrawn it.
    ''' </summary>
    Public Event PageChanged()
    ''' <summary>
    ''' Standard Win32 message that a window registered through DragAcceptFiles receives when files
    ''' are dropped on it; PreFilterMessage consumes it.
    ''' </summary>
    Const WM_DROPFILES As Integer = &H233
    ''' <summary>
    ''' Standard Win32 system-command message and the command codes for minimizing, maximizing and
    ''' restoring a window.
    ''' </summary>
    Const WM_SYSCOMMAND As Integer = &H112
    Const SC_MINIMIZE As Integer = &HF020
    Const SC_MAXIMIZE As Integer = &HF030
    Const SC_RESTORE As Integer = &HF120
    ''' <summary>
    ''' Selection box in Panel1 client coordinates. When X and Y are both zero there is no start
    ''' point, which is why MouseUp and Panel1_Paint test X &gt; 0 Or Y &gt; 0. ClearSelectionBox
    ''' zeroes it.
    ''' </summary>
    Private DragRect As RectangleF
    ''' <summary>
    ''' The eight grip squares CalcAdornments builds around DragRect; Panel1_Paint draws them only
    ''' while MouseInRect is set.
    ''' </summary>
    Private Adornments() As RectangleF
    ''' <summary>
    ''' While set, Panel1_Paint draws the box with the dashed pen and its grips, and MouseUp skips
    ''' the click and drag-scroll handling.
    ''' </summary>
    Private MouseInRect As Boolean
    ''' <summary>
    ''' Becomes True in MouseUp once a dragged box is more than 5 pixels in both directions. It is
    ''' cleared by ClearSelectionBox and by edits that use up the box, such as Addimage or
    ''' SignDocument.
    ''' </summary>
    Private RectExists As Boolean
    Private RectDragging As Boolean
    Private RectResizing As Boolean
    ''' <summary>
    ''' Index 0 to 7 into Adornments, picking the resize cursor in SetAdornmentCursor; -1 means the
    ''' default cursor.
    ''' </summary>
    Private ActiveAdornment As Integer
    Private MousePos As Point
    Private BackBrush As SolidBrush
    ''' <summary>
    ''' LinePen(0) is the solid box outline and LinePen(1) the dashed one; both are created in
    ''' PDFControl_Load from ForeColor.
    ''' </summary>
    Private LinePen(1) As Pen
    ''' <summary>
    ''' The box most recently created by AddRichTextBox; the parameterless RenderRTF2PDF works on
    ''' it.
    ''' </summary>
    Private LastBox As RichTextBoxEx
    ''' <summary>
    ''' Path of the loaded document, or "mem" for one loaded from bytes. Blank means nothing is
    ''' loaded, and every handler checks it before calling NewPage.
    ''' </summary>
    Private PDFPath As String
    ''' <summary>
    ''' Declared WithEvents so the pdf_ handlers at the end of the class relay this object's events
    ''' to the host.
    ''' </summary>
    Private WithEvents pdf As pdf
    ''' <summary>
    ''' Holds "true" while PDFControl_MouseWheel runs. HScrollBar1_Scroll checks it, so the page
    ''' change the wheel makes is not drawn a second time.
    ''' </summary>
    Private MouseWheelLock As String
    Private NewLocation As Point
    Private NewSize As Size
    ''' <summary>
    ''' Holds "true" while a vertical move is being applied. VScrollBar1_Scroll skips its own work
    ''' while the wheel or MouseUp changes VScrollBar1.Value under this flag.
    ''' </summary>
    Private Vlock As String
    ''' <summary>
    ''' Holds "true" while a page change is drawn by HScrollBar1_Scroll, the double-click handler or
    ''' MovePageTo, so none of them starts inside another.
    ''' </summary>
    Private HLock As String
    ''' <summary>
    ''' MouseUp reads these as the point a vertical drag started from and only drag-scrolls when
    ''' both are positive; every scroll path resets them to zero.
    ''' </summary>
    Private StartYMove As Integer
    Private StartXMove As Integer
    ''' <summary>
    ''' Page last drawn or asked for. Redraw and PDFControl_Resize redraw it, HScrollBar1_Scroll
    ''' compares against it to spot a real page change, and reading the Y property also sets it.
    ''' </summary>
    Private LastPage As Long
    ''' <summary>
    ''' Last vertical value VScrollBar1_Scroll handled. PDFFile sets it to -1 so the next scroll
    ''' event always calls NewPage.
    ''' </summary>
    Private vScrollBar1Last As Integer
    ''' <summary>
    ''' Page that most operations use when none is given; HScrollBar1_ValueChanged keeps it equal to
    ''' the bar.
    ''' </summary>
    Private Current_Page As Integer
    ''' <summary>
    ''' Set by resetVscrollbar and used up by the next DrawPDF, which then moves the vertical bar to
    ''' its minimum.
    ''' </summary>
    Private Jump2Top As Boolean
    Private resetVscrollbarLock As String
    ''' <summary>
    ''' Sender and arguments of the last plain mouse-up, kept for RightDoubleClickTimer to raise as
    ''' PDF_MouseUp once the double-click window has passed.
    ''' </summary>
    Private tsender As Object
    Private te As EventArgs
    ''' <summary>
    ''' Set through UseMenuPosition. When True, EmbedFile places the file at LastPageMenuPos, and it
    ''' clears the flag afterwards.
    ''' </summary>
    Private UsePosition As Boolean
    ''' <summary>
    ''' Holds "wasdouble" after a right double-click went back a page, so the following MouseUp does
    ''' not start the single-click timer; MouseUp resets it to blank.
    ''' </summary>
    Private RightButtonPos As String
    Private LastPageMenuPos As Point
    ''' <summary>
    ''' The single-click timer waits this value plus 50 milliseconds before raising PDF_MouseUp.
    ''' </summary>
    Private DoubleClickSpeed As Integer
    Private ComingFromValueChanged As Boolean
    ''' <summary>
    ''' Keeps PDFControl_Resize from running again while it is still laying out and redrawing.
    ''' </summary>
    Private PDFControl_ResizeLock As Boolean
    ''' <summary>
    ''' Raised once for each dropped name that contains a backslash, with the control passed by
    ''' reference.
    ''' </summary>
    Public Event FileDropped(ByVal File As String, ByRef MySelf As Object)
    ''' <summary>
    ''' Registers a window handle to receive WM_DROPFILES.
    ''' </summary>
    Private Declare Function DragAcceptFiles Lib "shell32.dll" (ByVal hwnd As System.IntPtr, _
    ByVal accept As Boolean) As Long
    ''' <summary>
    ''' With index -1 it returns the number of dropped files; with a file index it copies that name
    ''' into the buffer, up to fnsize characters.
    ''' </summary>
    Private Declare Function DragQueryFile Lib "shell32.dll" (ByVal _
    hdrop As System.IntPtr, ByVal ifile As Integer, ByVal fname As _
    System.Text.StringBuilder, ByVal fnsize As Integer) As Integer
    ''' <summary>
    ''' Frees the drop handle once the names have been read.
    ''' </summary>
    Private Declare Sub DragFinish Lib "Shell32.dll" (ByVal hdrop As System.IntPtr)
    Public Event Selravio_HighestLicenseCount(ByVal theLicenseCount As Integer)
    ''' <summary>
    ''' Highest license count seen so far. save_key only ever raises it, while loads and reloads
    ''' copy whatever positive count the new pdf object reports.
    ''' </summary>
    Public SelravioHighestLicenseCount As Integer

    ' <summary>
    ' Event TriggerEvents
    ' This Event shows, that the SelravioPDF Object
    ' needs to free ressources for other Programms
    ' </summary>
    Public Event TriggerEvents()
    ''' <summary>
    ''' Same value as the PDFFile getter: the path last loaded or saved, "mem", or blank.
    ''' </summary>
    Public ReadOnly Property CurrentFile() As String Implements iPDFControl.CurrentFile
        Get
            Return PDFPath
        End Get
    End Property
    ''' <summary>
    ''' The key is tried on a separate SelravioObjects instance. The license count only ever goes up.
    ''' A new higher count is passed to regi, to the pdf object and to the
    ''' Selravio_HighestLicenseCount event. Blank keys are ignored.
    ''' </summary>
    Public WriteOnly Property save_key() As String Implements iPDFControl.save_key
        Set(ByVal value As String)
            ' Errors from SelravioObjects are swallowed. If reading HighestLicenseCount fails, tmp
            ' keeps its 0 and nothing changes.
            On Error Resume Next
            Dim PDFStamper As SelravioObjects
            Dim tmp As Integer
            tmp = 0
            If Trim$(value) <> "" Then
                PDFStamper = New SelravioObjects
                PDFStamper.LicenseKey = value
                tmp = PDFStamper.HighestLicenseCount
                If tmp > SelravioHighestLicenseCount Then
                    SelravioHighestLicenseCount = tmp
                    regi.SelravioHighestLicenseCount = tmp
                    Me.pdf.SelravioHighestLicenseCount = tmp
                    RaiseEvent Selravio_HighestLicenseCount(tmp)
                End If
                PDFStamper = Nothing
                Err.Clear()
            End If
            Err.Clear()
        End Set
    End Property

    ''' <summary>
    ''' Lays out Panel1 and the two 17-pixel scroll bars. It first places both bars, then hides one
    ''' or both according to the flags. For a 500 by 400 control the vertical bar sits at left 483
    ''' with height 383, the horizontal bar at top 383 with width 483, and Panel1 is 483 wide. Only
    ''' the panel's width is set here; callers work out its height from the page.
    ''' </summary>
    Public Sub Resize_Panel(Optional ByVal ShowXScroll As Boolean = True, Optional ByVal ShowYScroll As Boolean = True) Implements iPDFControl.Resize_Panel
        On Error Resume Next
        Me.Panel1.Left = 0
        Me.Panel1.Top = 0
        Me.VScrollBar1.Top = 0
        Me.HScrollBar1.Left = 0
        Me.VScrollBar1.Width = 17
        Me.HScrollBar1.Height = 17
        Me.VScrollBar1.Visible = True
        Me.HScrollBar1.Visible = True
        Me.VScrollBar1.Left = Me.Width - Me.VScrollBar1.Width
        Me.HScrollBar1.Top = Me.Height - Me.HScrollBar1.Height
        Me.VScrollBar1.Height = Me.Height - Me.HScrollBar1.Height
        Me.HScrollBar1.Width = Me.Width - Me.VScrollBar1.Width
        Me.Panel1.Width = Me.Width - Me.VScrollBar1.Width

        ' When only the page bar is hidden, the vertical bar grows to the full control height and
        ' the panel stays beside it. When the vertical bar is hidden, the panel takes the full
        ' width.
        If ShowXScroll = False And ShowYScroll = True Then
            Me.HScrollBar1.Visible = False
            Me.VScrollBar1.Height = Me.Height
            Me.Panel1.Width = Me.Width - Me.VScrollBar1.Width
        ElseIf ShowXScroll = True And ShowYScroll = False Then
            Me.VScrollBar1.Visible = False
            Me.HScrollBar1.Width = Me.Width
            Me.Panel1.Width = Me.Width
        ElseIf ShowXScroll = False And ShowYScroll = False Then
            Me.VScrollBar1.Visible = False
            Me.HScrollBar1.Visible = False
            Me.Panel1.Width = Me.Width
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Prefers the pdf object's own bytes when there are more than 10. Otherwise it writes
    ''' Mem_variant back into the pdf object and returns that.
    ''' </summary>
    Public Property MemVariant() As Byte() Implements iPDFControl.MemVariant
        Get
            On Error Resume Next
            Dim tmp As Byte() = Me.pdf.MemVariant
            ' Err is cleared here so that the check below sees only a failure of the Length test.
            Err.Clear()
            ' If tmp is Nothing, the Length test raises and Resume Next carries on inside the If
            ' block. The nonzero Err.Number there then routes to the Mem_variant fallback.
            If tmp.Length > 10 Then
                If Err.Number = 0 Then
                    Return tmp
                Else
                    Me.pdf.MemVariant = Mem_variant
                    Return Mem_variant
                End If
            Else
                Me.pdf.MemVariant = Mem_variant
                Return Mem_variant
            End If
            Return Me.pdf.MemVariant
        End Get
        Set(ByVal value As Byte())
            ' Both copies are set, so a later "mem" load and the getter's fallback use the same
            ' bytes.
            On Error Resume Next
            Me.pdf.MemVariant = value
            Mem_variant = value
            Err.Clear()
        End Set
    End Property
    Public Property PDFFile() As String Implements iPDFControl.PDFFile
        Get
            Return PDFPath
        End Get
        Set(ByVal value As String)
            On Error Resume Next
            Err.Clear()
            ' Acts only when the new path differs from PDFPath, ignoring case, or when nothing is
            ' loaded, so assigning the current path again is a no-op. The old object is dropped
            ' first, the vertical tracking is reset and the page goes back to 1.
            If LCase$(value) <> LCase$(PDFPath) Or PDFPath = "" Then
                pdf = Nothing
                Me.vScrollBar1Last = -1
                PDFPath = ""
                GC.Collect()
                Err.Clear()
                Current_Page = 1
                ' "mem" builds the document from Mem_variant. It needs more than 10 bytes; a
                ' Nothing array fails the Length test, and the Err check below then skips the
                ' load.
                If value = "mem" Then
                    Err.Clear()
                    If Me.Mem_variant.Length > 10 Then

                        If Err.Number = 0 Then

                            Me.pdf = New pdf(Me.Mem_variant)
                            ' The license count reported by a newly built object replaces the
                            ' stored one whenever it is positive, and the host is told.
                            If Me.pdf.SelravioHighestLicenseCount > 0 Then
                                SelravioHighestLicenseCount = Me.pdf.SelravioHighestLicenseCount
                                RaiseEvent Selravio_HighestLicenseCount(SelravioHighestLicenseCount)
                            End If
                        End If
                    End If
                Else
                    Me.pdf = New pdf(value)
                    If Me.pdf.SelravioHighestLicenseCount > 0 Then
                        SelravioHighestLicenseCount = Me.pdf.SelravioHighestLicenseCount
                        RaiseEvent Selravio_HighestLicenseCount(SelravioHighestLicenseCount)
                    End If
                End If

                ' PDFPath is recorded only when the new object has at least one page. Otherwise
                ' pdf is set to Nothing, and later calls on it fail quietly under Resume Next.
                If Not Me.pdf Is Nothing AndAlso Me.pdf.Pages > 0 Then
                    PDFPath = value
                Else
                    pdf = Nothing
                End If
            End If
            Err.Clear()
        End Set
    End Property
    ''' <summary>
    ''' Page count of the loaded object. Page-number checks all over the control use it as the upper
    ''' bound.
    ''' </summary>
    Public ReadOnly Property Pages() As Integer Implements iPDFControl.Pages
        Get
            Dim tmp As Integer = 0
            tmp = Me.pdf.Pages
            If Err.Number <> 0 Then
                tmp = 0
            End If
            Err.Clear()
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Returns the pdf object's X for the page, or 0 if the call raises.
    ''' </summary>
    Public ReadOnly Property X(Optional ByVal PageNumber As Long = 1) As Integer
        Get
            On Error Resume Next
            Dim tmp As Integer = 0
            tmp = Me.pdf.X(PageNumber)
            If Err.Number <> 0 Then
                tmp = 0
            End If
            Err.Clear()
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Like X, but it also stores PageNumber in LastPage, so reading it changes which page Redraw
    ''' and PDFControl_Resize show.
    ''' </summary>
    Public ReadOnly Property Y(Optional ByVal PageNumber As Long = 1) As Integer
        Get
            On Error Resume Next
            Dim tmp As Integer = 0
            tmp = Me.pdf.Y(PageNumber)
            LastPage = PageNumber
            If Err.Number <> 0 Then
                tmp = 0
            End If
            Err.Clear()
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Property form of DrawPDF: the assigned value is the page, values below 1 become 1, and a
    ''' blank FileName keeps the current document.
    ''' </summary>
    Public WriteOnly Property Draw_PDF(Optional ByVal FileName As String = "") As Integer Implements iPDFControl.Draw_PDF
        Set(ByVal value As Integer)
            On Error Resume Next
            If value < 1 Then
                value = 1
            End If
            If Trim$(FileName) <> "" Then
                DrawPDF(value, FileName)
            Else
                DrawPDF(value)
            End If
        End Set
    End Property
    ' <Summary>
    ' Drawing a PDF page into the Control
    ' </Summary>
    ' <param Name="PageNumber">optional PageNumber</param>
    Public Sub DrawPDF(Optional ByVal PageNumber As Integer = 1, Optional ByVal FileName As String = "", Optional ByVal ForcePDFReload As Boolean = False, Optional ByVal PDFBytes As Byte() = Nothing) Implements iPDFControl.DrawPDF
        ' Every step runs under Resume Next. When no object is loaded, the calls on pdf fail and
        ' the panel and bars keep their old state.
        On Error Resume Next
        Dim tempHeigth As Long
        Dim memvar As Boolean = False
        ' Another file is loaded only if it exists on disk, contains "/", or is "mem". The PDFFile
        ' setter then does the reload.
        If FileName <> "" Then
            If FileName <> PDFFile Then
                If File.Exists(FileName) = True Or InStr(FileName, "/") > 0 Or FileName = "mem" Then
                    PDFFile = FileName
                End If
            End If
        End If

        ' A byte array counts as a document only when it is longer than 100 bytes.
        If Not PDFBytes Is Nothing Then
            If PDFBytes.Length > 100 Then
                memvar = True
            End If
        End If

        If PDFFile <> "" Or memvar = True Then
            ' ForcePDFReload rebuilds the pdf object even when the path has not changed: from
            ' FileName if that file exists, otherwise from PDFBytes. Caches and the selection box
            ' are cleared first, because they refer to the old object.
            If ForcePDFReload = True And (File.Exists(FileName) = True Or memvar = True) Then
                ClearCaches()
                ClearSelectionBox()
                Me.pdf.CloseDocument()
                Me.pdf = Nothing
                GC.Collect()
                If File.Exists(FileName) Then
                    Me.pdf = New pdf(FileName)
                Else
                    Me.pdf = New pdf(PDFBytes)
                End If
            End If

            ' The page bar runs from 1 to Pages and moves one page per step, so its value is
            ' always a page number.
            If Me.pdf.Pages > 0 Then
                HScrollBar1.Maximum = Me.pdf.Pages
                Me.LastPage = PageNumber
                HScrollBar1.Minimum = 1
                HScrollBar1.Value = PageNumber
                HScrollBar1.SmallChange = 1
                HScrollBar1.LargeChange = 1
            End If

            If Me.pdf.Pages = 0 Then
                PDFFile = ""
                PDFPath = ""
            Else
                ' The first layout picks the bars by page count alone, so Panel1.Width is settled
                ' before the height is derived from it.
                If Me.pdf.Pages > 1 Then
                    Me.Resize_Panel(True, True)
                Else
                    Me.Resize_Panel(False, True)
                End If
            End If
            ' Only pages below the last are taken here; the final assignment after DrawOnControl
            ' sets Current_Page for the last page too.
            If PageNumber > 0 And PageNumber < Me.Pages Then
                Me.Current_Page = PageNumber
            End If
            If Me.pdf.Pages > 0 Then
                ' The height keeps the page's Y:X ratio against the panel width. With width 483, Y
                ' 842 and X 595 the panel becomes 683 high; on a 400-high control tempHeigth is
                ' 283, which becomes the vertical maximum.
                Me.Panel1.Height = Me.Panel1.Width * (Me.pdf.Y(PageNumber) / Me.pdf.X(PageNumber))
                Me.VScrollBar1.Minimum = 1
                Me.VScrollBar1.SmallChange = 1
                Me.VScrollBar1.LargeChange = 1
                tempHeigth = Me.Panel1.Height - Me.Height
            End If
            ' The vertical bar is used as long as the page is no more than 15 pixels shorter than
            ' the control. A shorter page leaves the maximum alone and, in the second layout
            ' below, hides the bar.
            If tempHeigth > -15 Then
                Me.VScrollBar1.Maximum = tempHeigth
            End If
            If Me.pdf.Pages = 0 Then
                PDFFile = ""
                PDFPath = ""
            Else
                If Me.pdf.Pages > 1 Then
                    If tempHeigth > -15 Then
                        Me.Resize_Panel(True, True)
                    Else
                        Me.Resize_Panel(True, False)
                    End If
                Else
                    If tempHeigth > -15 Then
                        Me.Resize_Panel(False, True)
                    Else
                        Me.Resize_Panel(False, False)
                    End If
                End If
            End If
            If Me.pdf.Pages > 0 Then
                If Me.HScrollBar1.Visible = True Then
                    ' While the page bar is shown, the panel may scroll 15 pixels further.
                    Me.VScrollBar1.Maximum = Me.VScrollBar1.Maximum + 15
                End If
                Me.pdf.DrawOnControl(Me.Panel1, PageNumber)
                Me.Current_Page = PageNumber

                ' NewPage runs only once a path is recorded, so a load whose path was cleared
                ' above does not update the page-bound controls.
                If PageNumber > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                    NewPage(PageNumber, Me.pdf.Pages)
                End If
            End If

            ' Uses up the request from resetVscrollbar, after the maximum for the new page has
            ' been set.
            If Me.Jump2Top = True Then
                Me.Jump2Top = False
                Me.VScrollBar1.Value = Me.VScrollBar1.Minimum
            End If
        End If
        GC.Collect()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Handles both Scroll and ValueChanged, so a single move may arrive twice; the change test
    ''' below keeps NewPage from running twice for the same position.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.Scroll, VScrollBar1.ValueChanged
        On Error Resume Next
        If Me.Vlock <> "true" And Me.resetVscrollbarLock <> "true" Then
            Me.Vlock = "true"
            Me.StartYMove = 0
            Me.StartXMove = 0
            ' The panel is moved up by the bar's value, which is how vertical scrolling shows the
            ' lower part of the page.
            Me.Panel1.Top = 0 - Me.VScrollBar1.Value
            ' NewPage is called only when the page or the offset differs from the last handled
            ' values, or when vScrollBar1Last is below 1, as it is after a fresh load.
            If LastPage <> Me.HScrollBar1.Value Or Me.vScrollBar1Last <> Me.VScrollBar1.Value Or Me.vScrollBar1Last < 1 Then
                LastPage = Me.HScrollBar1.Value
                Me.vScrollBar1Last = Me.VScrollBar1.Value
                Current_Page = Me.HScrollBar1.Value


                If Me.HScrollBar1.Value > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                    NewPage(Me.HScrollBar1.Value, Me.pdf.Pages)
                End If
            End If
            Me.StartYMove = 0
            Me.StartXMove = 0
            Me.Vlock = ""
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Runs only for user scrolling, because the Scroll event is not raised when code sets Value.
    ''' It also skips the case where the bar already shows LastPage or the wheel or reset flags are
    ''' held.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        On Error Resume Next
        Dim PDFHeigth As Double = -1
        Dim PDFwidth As Double = -1
        Dim settedHeigh As Integer = -1
        Dim tempHeigth As Integer = -1
        If Me.HLock <> "true" And Me.HScrollBar1.Value <> Me.LastPage And Me.resetVscrollbarLock <> "true" And Me.MouseWheelLock <> "true" Then
            Me.HLock = "true"
            Me.StartYMove = 0
            Me.StartXMove = 0
            ' The old page's image is removed so it does not stay visible while the new page is
            ' drawn, and the view goes back to the top of the page.
            Me.Panel1.BackgroundImage = Nothing
            Me.VScrollBar1.Value = 1
            Me.Panel1.Top = 0

            Me.LastPage = Me.HScrollBar1.Value

            PDFwidth = Me.pdf.X(Me.LastPage)
            PDFHeigth = Me.pdf.Y(Me.LastPage)
            ' The panel is resized only when both page values are above 1; otherwise it keeps the
            ' previous page's height and scroll maximum.
            If PDFwidth > 1 And PDFHeigth > 1 Then

                settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                If settedHeigh > 1 Then
                    Me.Panel1.Height = settedHeigh
                    tempHeigth = Me.Panel1.Height - Me.Height
                    If tempHeigth > -15 Then
                        Me.VScrollBar1.Maximum = tempHeigth
                    End If
                End If

            End If
            Me.pdf.DrawOnControl(Me.Panel1, Me.HScrollBar1.Value)
            Me.Current_Page = Me.HScrollBar1.Value

            If Me.HScrollBar1.Value > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                NewPage(Me.HScrollBar1.Value, Me.pdf.Pages)
            End If
            Me.StartYMove = 0
            Me.StartXMove = 0
            Me.HLock = ""
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Gives the panel keyboard focus when it is clicked.
    ''' </summary>
    Private Sub Panel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Click
        Me.Panel1.Focus()
    End Sub
    ' <summary>
    ' Occurs when the PanelControl has been clicked twice
    ' This will automatically switch the PageNumber forward
    ' </summary>
    Private Sub Panel1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel1.MouseDoubleClick
        ' A left double-click goes forward one page and a right double-click goes back one; a
        ' double-click with nothing loaded is handed to the host instead.
        On Error Resume Next
        Dim PDFHeigth As Double = -1
        Dim PDFwidth As Double = -1
        Dim settedHeigh As Integer = -1
        Dim tempHeigth As Integer = -1

        If Trim$(PDFPath) = "" Then
            RaiseEvent PDF_DoubeClickOnEmptyDoc(sender, e)
        Else
            Me.StartYMove = 0
            Me.StartXMove = 0
            If e.Button = MouseButtons.Left Then
                ' A bar value below 1 is first raised to 1. Going past the maximum raises, Resume
                ' Next swallows it, and the page stays where it is.
                If Me.HScrollBar1.Value < 1 Then
                    Me.HScrollBar1.Value = 1
                End If

                Me.HScrollBar1.Value = Me.HScrollBar1.Value + 1
            ElseIf e.Button = MouseButtons.Right Then
                If Me.HScrollBar1.Value > 1 Then
                    Me.HScrollBar1.Value = Me.HScrollBar1.Value - 1
                    ' Stops the pending single-click timer and marks the release as a
                    ' double-click, so the following MouseUp does not restart the timer. This only
                    ' happens when there is a page to go back to.
                    Me.RightDoubleClickTimer.Enabled = False
                    Me.RightButtonPos = "wasdouble"
                End If
            End If
            ' Draws the page here because setting Value in code does not raise HScrollBar1_Scroll.
            If Me.HLock <> "true" Then
                Me.HLock = "true"
                Me.Panel1.BackgroundImage = Nothing
                Me.VScrollBar1.Value = 1
                Me.Panel1.Top = 0

                PDFwidth = Me.pdf.X(Me.HScrollBar1.Value)
                PDFHeigth = Me.pdf.Y(Me.HScrollBar1.Value)
                If PDFwidth > 1 And PDFHeigth > 1 Then
                    settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                    If settedHeigh > 1 Then
                        Me.Panel1.Height = settedHeigh
                        tempHeigth = Me.Panel1.Height - Me.Height
                        If tempHeigth > -15 Then
                            Me.VScrollBar1.Maximum = tempHeigth
                        End If
                    End If
                End If

                Me.pdf.DrawOnControl(Me.Panel1, Me.HScrollBar1.Value)
                Me.Current_Page = Me.HScrollBar1.Value

                If Me.HScrollBar1.Value > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                    NewPage(Me.HScrollBar1.Value, Me.pdf.Pages)
                End If
                ' LastPage is updated after drawing so that a later scroll to this page counts as
                ' no change.
                Me.LastPage = Me.HScrollBar1.Value
                Me.HLock = ""
            End If
        End If

        Err.Clear()
    End Sub
#Region "HandleDroppedFiles"
    ''' <summary>
    ''' Message filter that takes WM_DROPFILES before normal processing and returns True so the
    ''' message is not dispatched further. Every other message passes through.
    ''' </summary>
    Function PreFilterMessage(ByRef m As Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        On Error Resume Next
        Dim TheDroppedFiles As String = ""
        If m.Msg = WM_DROPFILES Then
            Dim count As Integer
            ' Index -1 asks only for the number of dropped files.
            count = DragQueryFile(m.WParam, -1, Nothing, 0)
            Dim i As Integer
            For i = 0 To count
                ' Each name is read into a fresh 256-character buffer and passed to
                ' HandleDroppedFiles.
                Dim buf As New StringBuilder(256)
                DragQueryFile(m.WParam, i, buf, 256)
                Me.HandleDroppedFiles(buf.ToString)
            Next
            ' The drop handle is freed once, after all names have been read.
            DragFinish(m.WParam)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Passes a dropped name on only when it is non-empty and contains a backslash, as Windows
    ''' paths do.
    ''' </summary>
    Public Sub HandleDroppedFiles(ByVal file As String)
        On Error Resume Next
        If file.Length > 0 Then
            If InStr(file, "\") > 0 Then
                If Err.Number = 0 Then
                    RaiseEvent FileDropped(file, Me)
                End If
            End If
        End If
        Err.Clear()
    End Sub
#End Region
    Private Sub Panel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseEnter
        On Error Resume Next
        RaiseEvent MouseIn()
        Err.Clear()
    End Sub
    Private Sub Panel1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseHover
        On Error Resume Next
        RaiseEvent MouseIn()
        Err.Clear()
    End Sub

    ' <summary>
    ' Occurs if the MouseButton has no longer been pressed.
    ' Us this Method to inform me if you want to change the highest layer
    ' </summary>
    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel1.MouseUp
        ' Left release: finishes the selection box and redraws it. Right release inside a box:
        ' reports it through MouseInBox. Any other release: starts the delayed PDF_MouseUp and may
        ' scroll by the vertical drag distance.
        Dim OldPos As Long = 0
        Dim NewPos As Point
        Dim PercentageMove As Double = 0
        Dim ScrollMoveNumber As Integer = 0
        Dim RectChanged As Boolean = False
        Dim settedHeigh As Integer = -1
        Dim tempHeigth As Integer = -1
        Try
            If e.Button = MouseButtons.Left And PDFPath <> "" Then
                If RectExists = False Then
                    ' A box needs a start point in DragRect and a move of more than 5 pixels along
                    ' both axes. Starting at (100,50) and releasing at (40,200) gives width 60 and
                    ' height 150, with X moved to 40 because the drag went left.
                    If DragRect.X > 0 Or DragRect.Y > 0 Then
                        If Math.Abs(e.X - DragRect.X) > 5 And Math.Abs(e.Y - DragRect.Y) > 5 Then
                            DragRect.Width = Math.Abs(e.X - DragRect.X)
                            DragRect.Height = Math.Abs(e.Y - DragRect.Y)
                            If e.X - DragRect.X < 0 Then
                                DragRect.X = e.X
                            End If
                            If e.Y - DragRect.Y < 0 Then
                                DragRect.Y = e.Y
                            End If

                            If DragRect.Height <> 0 And DragRect.Width <> 0 Then
                                RectExists = True
                                RectChanged = True
                            End If
                        End If
                    End If
                End If
                ' Drag and resize states end on any left release, whether or not a box was made.
                RectDragging = False
                RectResizing = False
                If RectExists = True Then
                    RectChanged = True
                    ' Both the control and the panel are repainted so Panel1_Paint draws the
                    ' finished box.
                    Me.Invalidate()
                    Me.Panel1.Refresh()
                End If
            End If

            If e.Button = MouseButtons.Right Then
                If RectExists Then
                    RectChanged = True
                    NewPos = e.Location
                    ' Panel1.Top is zero or negative, so adding it turns the panel's Y into the
                    ' control's Y.
                    NewPos.Y = NewPos.Y + Me.Panel1.Top
                    RaiseEvent MouseInBox(NewPos, Me.DragRect)
                End If
            End If
            ' Only a release that did not touch a box counts as a click or a drag-scroll; Vlock
            ' keeps VScrollBar1_Scroll out while the bar is moved here.
            If Me.Vlock <> "true" And RectChanged = False And Not MouseInRect Then
                Me.Vlock = "true"
                ' The timer raises PDF_MouseUp after the double-click time has passed; a right
                ' double-click that turned a page cancels it.
                If Me.RightButtonPos <> "wasdouble" Then
                    Me.tsender = sender
                    Me.te = e
                    Me.RightDoubleClickTimer.Interval = Me.DoubleClickSpeed + 50
                    Me.RightDoubleClickTimer.Enabled = True
                End If
                Me.RightButtonPos = ""


                ' Horizontal drift of the release from the drag start. A drag-scroll is taken only
                ' when this is under 30 pixels and a start point was recorded.
                ScrollMoveNumber = Me.StartXMove - e.X
                If ScrollMoveNumber < 0 Then
                    ScrollMoveNumber = ScrollMoveNumber * -1
                End If

                If Me.StartYMove > 0 And Me.StartXMove > 0 And ScrollMoveNumber < 30 Then
                    ' A vertical drag of more than 3 pixels scrolls by the same fraction of the
                    ' maximum as it covers of the panel. Dragging up 100 pixels on a 683-high
                    ' panel with maximum 283 moves 41 steps, clamped to the bar's range.
                    OldPos = Me.StartYMove - e.Y
                    Me.StartYMove = 0
                    If OldPos > 3L Or OldPos < -3L Then
                        PercentageMove = OldPos / Me.Panel1.Height
                        ScrollMoveNumber = Me.VScrollBar1.Value + CInt(Me.VScrollBar1.Maximum * PercentageMove)
                        If ScrollMoveNumber > Me.VScrollBar1.Maximum Then
                            ScrollMoveNumber = Me.VScrollBar1.Maximum
                        End If
                        If ScrollMoveNumber < Me.VScrollBar1.Minimum Then
                            ScrollMoveNumber = Me.VScrollBar1.Minimum
                        End If
                        Me.VScrollBar1.Value = ScrollMoveNumber
                        Me.Panel1.Top = 0 - Me.VScrollBar1.Value
                        Current_Page = Me.HScrollBar1.Value
                        If Me.HScrollBar1.Value > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                            NewPage(Me.HScrollBar1.Value, Me.pdf.Pages)
                        End If
                    End If
                End If
                Me.Vlock = ""
            End If
        Catch ex As Exception

        End Try

        Err.Clear()
    End Sub
    ''' <summary>
    ''' Lays the control out again for LastPage without drawing. The panel height follows the page's
    ''' Y:X ratio and the current vertical offset is kept.
    ''' </summary>
    Public Sub Redraw()
        On Error Resume Next
        If pdf Is Nothing Then
            Exit Sub
        End If
        If Me.pdf.Pages > 1 Then
            Me.Resize_Panel(True, True)
        Else
            Me.Resize_Panel(False, True)
        End If
        Me.HScrollBar1.Value = LastPage
        Me.Panel1.Height = Me.Panel1.Width * (Me.pdf.Y(LastPage) / Me.pdf.X(LastPage))
        Me.Panel1.Top = 0 - Me.VScrollBar1.Value
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Places the eight grips of the selection box, clockwise from its top-left corner, in the
    ''' order SetAdornmentCursor gives them.
    ''' </summary>
    Private Sub CalcAdornments()
        ' Each grip is a 6-pixel square centred on a corner or the midpoint of an edge. For
        ' DragRect (100,50,60,40), l=97, t=47, r=157, b=87, cx=127 and cy=67.
        Dim g As Single = 6, l As Single = DragRect.Left - g / 2, t As Single = DragRect.Top - g / 2
        Dim r As Single = DragRect.Right - g / 2, b As Single = DragRect.Bottom - g / 2
        Dim cx As Single = l + DragRect.Width / 2, cy As Single = t + DragRect.Height / 2
        Adornments = New RectangleF() {New RectangleF(l, t, g, g), New RectangleF(cx, t, g, g), New RectangleF(r, t, g, g), New RectangleF(r, cy, g, g), _
            New RectangleF(r, b, g, g), New RectangleF(cx, b, g, g), New RectangleF(l, b, g, g), New RectangleF(l, cy, g, g)}
    End Sub
    ''' <summary>
    ''' Pens and brush are built from the colours at load time, so later changes to ForeColor or
    ''' BackColor do not reach the selection box. Double buffering lets the box repaint without
    ''' flicker.
    ''' </summary>
    Private Sub PDFControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackBrush = New SolidBrush(Me.BackColor)
        Me.LinePen(0) = New Pen(Me.ForeColor)
        Me.LinePen(1) = New Pen(Me.ForeColor)
        Me.LinePen(1).DashPattern = New Single() {5.0!, 3.0!}
        Me.CalcAdornments()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint, True)
    End Sub
    ''' <summary>
    ''' Each wheel notch moves 5% of the vertical range. Going past the bottom or top of the page
    ''' turns to the next or previous page, which starts at its top or bottom, except at the first
    ''' or last page.
    ''' </summary>
    Private Sub PDFControl_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        On Error Resume Next
        Dim tempHeigth As Integer
        Dim ScrollMoveNumber As Long
        Dim NewScrollValue As Integer
        Dim PDFHeigth As Double = -1
        Dim PDFwidth As Double = -1
        Dim settedHeigh As Integer = -1
        Dim tempOldHeigth As Integer = -1
        Dim tempLastHallo As Integer
        Dim hallo As Integer = -1
        Dim CurrentPage As Integer = -1
        Dim usedMaximum As Boolean = False
        CurrentPage = Me.HScrollBar1.Value
        If Me.Vlock <> "true" And Me.MouseWheelLock <> "true" Then
            Me.Vlock = "true"
            Me.MouseWheelLock = "true"
            hallo = Me.HScrollBar1.Value
            ' Wheel movement toward the user has a negative Delta, so a positive value here means
            ' scrolling down.
            ScrollMoveNumber = e.Delta * -1
            ' Small values are doubled up to three times until they reach 70. A Delta of 120
            ' becomes -120 and ends at -960, while -120 becomes 120 and stays; only the sign and
            ' the fact that it exceeds 2 matter afterwards.
            If ScrollMoveNumber < 70 Then
                ScrollMoveNumber = ScrollMoveNumber * 2
            End If
            If ScrollMoveNumber < 70 Then
                ScrollMoveNumber = ScrollMoveNumber * 2
            End If
            If ScrollMoveNumber < 70 Then
                ScrollMoveNumber = ScrollMoveNumber * 2
            End If

            Me.StartYMove = 0
            If ScrollMoveNumber > 2L Or ScrollMoveNumber < -2L Then
                Dim s_Offset As Double = 0.05
                Dim o_Val As Integer = 0
                If ScrollMoveNumber < 0 Then
                    s_Offset = s_Offset * -1
                End If
                o_Val = Me.VScrollBar1.Value
                ' The step is 5% of the maximum, so 283 moves 14. When that rounds to no movement
                ' on a short range, one step is taken instead so the wheel still does something.
                tempLastHallo = Me.VScrollBar1.Value + CInt(Me.VScrollBar1.Maximum * s_Offset)
                If tempLastHallo = o_Val Then
                    If ScrollMoveNumber > 0 Then
                        tempLastHallo = tempLastHallo + 1
                    ElseIf ScrollMoveNumber < 0 Then
                        tempLastHallo = tempLastHallo - 1
                    End If
                End If
                NewScrollValue = tempLastHallo
                ' At the bottom, moving down goes to the next page and starts at its top. On the
                ' last page the view stays at the bottom after the height is refreshed.
                If NewScrollValue >= Me.VScrollBar1.Maximum And ScrollMoveNumber > 0 Then
                    If hallo <> Me.HScrollBar1.Maximum Then
                        usedMaximum = True
                        hallo = Me.HScrollBar1.Value + 1
                        PDFwidth = Me.pdf.X(hallo)
                        PDFHeigth = Me.pdf.Y(hallo)
                        Me.LastPage = hallo
                        If PDFwidth > 1 And PDFHeigth > 1 Then
                            settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                            If settedHeigh > 1 Then
                                Me.Panel1.Height = settedHeigh
                                tempHeigth = Me.Panel1.Height - Me.Height
                                If tempHeigth > -15 Then
                                    Me.VScrollBar1.Maximum = tempHeigth
                                End If
                            End If
                        End If

                        NewScrollValue = Me.VScrollBar1.Minimum
                    Else
                        PDFwidth = Me.pdf.X(hallo)
                        PDFHeigth = Me.pdf.Y(hallo)
                        If PDFwidth > 1 And PDFHeigth > 1 Then
                            settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                            If settedHeigh > 1 Then
                                Me.Panel1.Height = settedHeigh
                                tempHeigth = Me.Panel1.Height - Me.Height
                                If tempHeigth > -15 Then
                                    Me.VScrollBar1.Maximum = tempHeigth
                                End If
                            End If
                        End If

                        NewScrollValue = Me.VScrollBar1.Maximum
                    End If
                ElseIf NewScrollValue <= Me.VScrollBar1.Minimum And ScrollMoveNumber < 0 Then

                    If hallo = Me.HScrollBar1.Minimum Then
                        PDFwidth = Me.pdf.X(hallo)
                        PDFHeigth = Me.pdf.Y(hallo)
                        If PDFwidth > 1 And PDFHeigth > 1 Then
                            settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                            If settedHeigh > 1 Then
                                Me.Panel1.Height = settedHeigh
                                tempHeigth = Me.Panel1.Height - Me.Height
                                If tempHeigth > -15 Then
                                    Me.VScrollBar1.Maximum = tempHeigth
                                End If
                            End If
                        End If

                        NewScrollValue = Me.VScrollBar1.Minimum
                    Else
                        hallo = Me.HScrollBar1.Value - 1
                        PDFwidth = Me.pdf.X(hallo)
                        PDFHeigth = Me.pdf.Y(hallo)
                        Me.LastPage = hallo
                        If PDFwidth > 1 And PDFHeigth > 1 Then
                            settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                            If settedHeigh > 1 Then
                                Me.Panel1.Height = settedHeigh
                                tempHeigth = Me.Panel1.Height - Me.Height
                                If tempHeigth > -15 Then
                                    Me.VScrollBar1.Maximum = tempHeigth
                                End If
                            End If
                        End If
                        NewScrollValue = Me.VScrollBar1.Maximum
                    End If
                End If

                ' Near either end of the page the old image is dropped before the move, because
                ' the page may change.
                If NewScrollValue < 10 Or NewScrollValue > Me.VScrollBar1.Maximum - 10 Then
                    Me.Panel1.BackgroundImage = Nothing
                End If
                Me.VScrollBar1.Value = NewScrollValue
                Me.Panel1.Top = 0 - Me.VScrollBar1.Value

                ' The height is worked out again for the page now chosen, after the new offset is
                ' set, before drawing.
                PDFwidth = Me.pdf.X(hallo)
                PDFHeigth = Me.pdf.Y(hallo)
                If PDFwidth > 1 And PDFHeigth > 1 Then
                    settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                    If settedHeigh > 1 Then
                        Me.Panel1.Height = settedHeigh
                        tempHeigth = Me.Panel1.Height - Me.Height
                        If tempHeigth > -15 Then
                            Me.VScrollBar1.Maximum = tempHeigth
                        End If
                    End If
                End If
                Me.pdf.DrawOnControl(Me.Panel1, hallo)
                ' Setting the bar raises HScrollBar1_ValueChanged, which updates Current_Page
                ' before NewPage compares against it; HScrollBar1_Scroll is held off by
                ' MouseWheelLock.
                Me.HScrollBar1.Value = hallo

                If Me.HScrollBar1.Value > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                    NewPage(Me.HScrollBar1.Value, Me.pdf.Pages)
                End If
                Me.Current_Page = hallo
            End If
            Me.MouseWheelLock = ""
            Me.Vlock = ""
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Shows the panel's child controls bound to Current_Page and hides those bound to other pages,
    ''' then raises PageRendered. The test uses Current_Page, not TheCurrentPage, so callers set
    ''' Current_Page first.
    ''' </summary>
    Private Sub NewPage(ByVal TheCurrentPage As Integer, ByVal AllPages As Integer)
        On Error Resume Next
        Dim tmpCID As Integer = 0
        Dim tmpcck As Object
        If TheCurrentPage > 0 Then
            If Me.Panel1.Controls.Count > 0 Then
                For Each tmpcck In Me.Panel1.Controls
                    Err.Clear()
                    tmpCID = 0
                    ' Late-bound read. A control without ShowControlOnPDFPage raises, and one with
                    ' a value of 0 or less is not bound to a page; both keep their visibility.
                    tmpCID = tmpcck.ShowControlOnPDFPage
                    If Err.Number = 0 And tmpCID > 0 Then
                        If tmpCID = Me.Current_Page Then
                            tmpcck.visible = True
                        Else
                            tmpcck.visible = False
                        End If
                    End If
                Next
            End If
        End If
        RaiseEvent PageRendered(TheCurrentPage, AllPages)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' On each size change the selection box is dropped, because its pixels belong to the old
    ''' layout. LastPage is redrawn at the new width, and each rich text box on the current page is
    ''' moved, resized and zoomed from the fractions stored when it was created.
    ''' </summary>
    Private Sub PDFControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        Dim tmp As Double = 0
        Dim thePixel As Integer = 0
        Dim theWidth As Integer = 0
        Dim NewLeft As Integer = 0
        Dim NewTop As Integer = 0
        Dim tmpCID As Integer = 0
        Dim tmpcck As Object
        Dim NewSize As Size = New Size
        Dim NewPoint As Point = New Point
        Dim NewZoom As Single = 1
        If Me.PDFControl_ResizeLock = False Then
            Me.PDFControl_ResizeLock = True
            If Not Me.pdf Is Nothing Then
                Me.ClearSelectionBox()
                If Me.pdf.Pages > 1 Then
                    Me.Resize_Panel(True, True)
                Else
                    Me.Resize_Panel(False, True)
                End If

                Me.HScrollBar1.Value = LastPage
                Me.Panel1.Height = Me.Panel1.Width * (Me.pdf.Y(LastPage) / Me.pdf.X(LastPage))

                ' The panel height set just above is worked out again by DrawPDF, which also sets
                ' the scroll ranges and draws.
                Me.DrawPDF(LastPage)

                If Me.Panel1.Controls.Count > 0 Then
                    For Each tmpcck In Me.Panel1.Controls
                        If Me.Current_Page > 0 Then
                            tmpCID = 0
                            tmpCID = tmpcck.ShowControlOnPDFPage
                            If tmpCID = Me.Current_Page Then
                                tmpcck.visible = True
                            Else
                                tmpcck.visible = False
                            End If
                        End If
                        Err.Clear()
                        ' With no current page every control is treated as visible and rescaled.
                        If tmpcck.visible = True Or Me.Current_Page < 1 Then

                            If tmpcck.GetType Is GetType(RichTextBoxEx) Then
                                If Err.Number = 0 Then
                                    tmp = 0

                                    tmp = tmpcck.Width_Percent
                                    If Err.Number = 0 And tmp > 0 Then
                                        thePixel = 0
                                        theWidth = 0
                                        NewLeft = 0
                                        NewTop = 0
                                        ' Width is Width_Percent times the panel width, so 0.25 on
                                        ' a 483-pixel panel gives 120. Height and top add or
                                        ' remove ToolBarHeight, because the stored fractions
                                        ' describe only the text area, as the RichTextBox getter
                                        ' saves them.
                                        thePixel = tmpcck.Width_Percent * Me.Panel1.Width
                                        If thePixel <> tmpcck.size.width And Err.Number = 0 Then
                                            theWidth = tmpcck.Height_Percent * Me.Panel1.Height + tmpcck.ToolBarHeight
                                            If theWidth <> tmpcck.size.Height And Err.Number = 0 Then
                                                NewLeft = tmpcck.Left_Percent * Me.Panel1.Width
                                                NewTop = (tmpcck.Top_Percent * Me.Panel1.Height) - tmpcck.ToolBarHeight
                                                ' The box is moved only when it has a positive left
                                                ' or top and both new sizes are positive; it is only
                                                ' reached when both width and height differ from the
                                                ' current size.
                                                If NewLeft > 0 Or NewTop > 0 Then
                                                    If thePixel > 0 And theWidth > 0 Then
                                                        NewPoint.X = NewLeft
                                                        NewPoint.Y = NewTop
                                                        NewSize.Width = thePixel
                                                        NewSize.Height = theWidth
                                                        tmpcck.size = NewSize
                                                        tmpcck.location = NewPoint
                                                        ' Zoom is the current panel height divided by the
                                                        ' height at creation, so 683 then 800 gives about
                                                        ' 1.17. It is applied only when it lies strictly
                                                        ' between 0 and 64.
                                                        NewZoom = Me.Panel1.Height / tmpcck.Creation_MotherHeight
                                                        If NewZoom > 0 And NewZoom < 64 Then
                                                            tmpcck.ZoomFactor = NewZoom
                                                            tmpcck.zoom = NewZoom
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If

                                    End If
                                End If
                            End If

                        End If

                    Next
                End If
            End If
            Me.PDFControl_ResizeLock = False
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Raised for changes made by code as well as by the user, so every path that sets the bar
    ''' reaches PageOF.
    ''' </summary>
    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        Try
            Me.Current_Page = HScrollBar1.Value
            RaiseEvent PageOF(HScrollBar1.Value, Me.Pages)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Renders the given page at the given width through the pdf object.
    ''' </summary>
    Public ReadOnly Property PDFImage(ByVal width As Long, Optional ByVal PageNumber As Long = 1) As Bitmap Implements iPDFControl.PDFImage
        Get
            On Error Resume Next
            Return Me.pdf.PDFImage(width, PageNumber)
            GC.Collect()
        End Get
    End Property
    ' <summary>
    ' Returns the current PDFPage as an Imageobject
    ' </summary>
    Public ReadOnly Property PDFImage(ByVal width As Long, ByVal ImageFormat As ImageFormat, Optional ByVal PageNumber As Long = 1) As Image Implements iPDFControl.PDFImage
        Get
            ' Same as the bitmap form, with the image format passed through as well.
            On Error Resume Next
            Return Me.pdf.PDFImage(width, ImageFormat, PageNumber)
            GC.Collect()
        End Get
    End Property

    ' <Summary>
    ' Saves the current PDFDocument under a new PDFFilename
    ' </Summary>
    Public Function SaveTo(ByVal NewFileName As String, Optional ByVal Overwrite As Boolean = False, Optional ByVal DoEncryptIfPossibe As Boolean = True) As Boolean Implements iPDFControl.SaveTo
        ' Requires a name containing a backslash. An existing target is kept unless Overwrite is
        ' set, in which case it is moved aside to a temp file while saving and restored if no file
        ' results.
        On Error Resume Next
        Dim tReturn As Boolean = False
        Dim BackupName As String = ""
        If NewFileName = "" Then
            Return False
        Else
            If InStr(NewFileName, "\") > 0 Then
                If File.Exists(NewFileName) = True Then
                    If Overwrite = True Then
                        ' GetTempFileName creates an empty file, so it is deleted first to let
                        ' File.Move use that name.
                        BackupName = Path.GetTempFileName()
                        File.Delete(BackupName)
                        File.Move(NewFileName, BackupName)
                    Else
                        Return False
                    End If
                End If
                ' Any existing file was moved aside above, so the file being present after the call
                ' is taken as success.
                If Not File.Exists(NewFileName) = True Or Overwrite = True Then
                    tReturn = Me.pdf.SaveTo(NewFileName, Overwrite, DoEncryptIfPossibe)
                    If File.Exists(NewFileName) Then
                        ' PDFPath follows the saved file, and the host hears of it only when the
                        ' name differs ignoring case.
                        If LCase$(NewFileName) <> LCase$(PDFPath) Then
                            RaiseEvent GotNewFileName(NewFileName)
                            PDFPath = NewFileName

                        End If
                        tReturn = True
                    End If
                End If
                ' The moved-aside original is deleted once a new file exists; otherwise it is
                ' moved back to its name.
                If BackupName <> "" Then
                    If File.Exists(NewFileName) Then
                        File.Delete(BackupName)
                    Else
                        File.Move(BackupName, NewFileName)
                    End If
                End If
            Else
                Return False
            End If
            Err.Clear()
            Return tReturn
        End If
    End Function
    ' <summary>
    ' Whole Document is encrypted
    ' </summary>
    Private Sub pdf_DocumentIs_Encrypted() Handles pdf.DocumentIs_Encrypted
        ' Relays the pdf object's event to the host.
        On Error Resume Next
        RaiseEvent DocumentIsEncrypted()
        Err.Clear()
    End Sub
    ' <summary>
    ' Document is not encrypted
    ' </summary>
    Private Sub pdf_DocumentIs_NotEncrypted() Handles pdf.DocumentIs_NotEncrypted
        On Error Resume Next
        RaiseEvent DocumentIsNotEncrypted()
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Takes the name reported by the pdf object as the current path when it differs ignoring case,
    ''' and tells the host first.
    ''' </summary>
    Private Sub pdf_GotNewFileName(ByVal TheNewFileName As String) Handles pdf.GotNewFileName
        Try
            If LCase$(TheNewFileName) <> LCase$(PDFPath) Then
                RaiseEvent GotNewFileName(TheNewFileName)
                PDFPath = TheNewFileName
            End If
        Catch ex As Exception

        End Try
    End Sub
    ' <summary>
    ' Prints out the Document to the Printer
    ' </summary>
    Public Function PrintPDFDocument(ByVal TheDoc As PrintDocument, Optional ByVal PDFDocumentPath As String = "") As Boolean Implements iPDFControl.PrintPDFDocument
        ' Prints through a separate pdf object so the one on screen is untouched. The path
        ' defaults to PDFPath, and "mem" prints from Mem_variant; any other path must exist or
        ' nothing is printed and False is returned.
        On Error Resume Next
        Dim tmp As pdf
        Dim tmpReturn As Boolean = False
        If TheDoc Is Nothing Then
            Return False
        End If
        If PDFDocumentPath = "" Then
            PDFDocumentPath = Me.PDFPath
        End If

        If PDFDocumentPath <> "" Then
            If File.Exists(PDFDocumentPath) Then
                tmp = New pdf(PDFDocumentPath)
                ' The license count is read from the displayed object, not from the temporary one.
                If Me.pdf.SelravioHighestLicenseCount > 0 Then
                    SelravioHighestLicenseCount = Me.pdf.SelravioHighestLicenseCount
                    RaiseEvent Selravio_HighestLicenseCount(SelravioHighestLicenseCount)
                End If
                Err.Clear()
                If tmp.Pages > 0 Then
                    If Err.Number = 0 Then
                        tmpReturn = tmp.PrintPDFDocument(TheDoc, PDFDocumentPath)
                    End If
                End If
                ' The temporary object is closed and unloaded whether or not printing succeeded.
                tmp.CloseDocument()
                tmp.UnloadPDFObject()
                tmp = Nothing
            ElseIf PDFDocumentPath = "mem" Then
                tmp = New pdf(Me.Mem_variant)
                If Me.pdf.SelravioHighestLicenseCount > 0 Then
                    SelravioHighestLicenseCount = Me.pdf.SelravioHighestLicenseCount
                    RaiseEvent Selravio_HighestLicenseCount(SelravioHighestLicenseCount)
                End If
                Err.Clear()
                If tmp.Pages > 0 Then
                    If Err.Number = 0 Then
                        tmpReturn = tmp.PrintPDFDocument(TheDoc, PDFDocumentPath)
                    End If
                End If
                tmp.CloseDocument()
                tmp.UnloadPDFObject()
                tmp = Nothing
            End If
        End If
        tmp = Nothing
        Err.Clear()
        Return tmpReturn

    End Function
    ' <summary>
    ' Reloads the
    ' </summary>
    Public Sub ReloadPDFObject() Implements iPDFControl.ReloadPDFObject
        ' Unloads the current object and replaces it with one built from an empty path. PDFPath is
        ' blanked, so the handlers skip NewPage until a document is loaded again.
        On Error Resume Next
        Me.pdf.UnloadPDFObject()
        PDFPath = ""
        pdf = Nothing
        Err.Clear()
        pdf = New pdf("")
        If Me.pdf.SelravioHighestLicenseCount > 0 Then
            SelravioHighestLicenseCount = Me.pdf.SelravioHighestLicenseCount
            RaiseEvent Selravio_HighestLicenseCount(SelravioHighestLicenseCount)
        End If
        Err.Clear()
        Err.Clear()
    End Sub
    Public ReadOnly Property GetCurrentPDFObject(Optional ByVal Filename = "") Implements iPDFControl.GetCurrentPDFObject
        Get
            On Error Resume Next

            ' A name that does not exist on disk is passed on as blank.
            If Filename <> "" Then
                If Not File.Exists(Filename) Then
                    Filename = ""
                End If
            End If

            Return Me.pdf.GetCurrentPDFObject(Filename)
        End Get
    End Property
    ''' <summary>
    ''' Splits the document by a regular expression through the pdf object; the result is False if
    ''' the call raises.
    ''' </summary>
    Public Function SplitByRegex(ByVal RegExPattern As String, Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "") As Boolean Implements iPDFControl.SplitByRegex
        On Error Resume Next
        Dim tmp As Boolean = Me.pdf.SplitByRegex(RegExPattern, BasePath, BaseFileName)
        Err.Clear()
        Return tmp
    End Function
    ''' <summary>
    ''' Splits or deletes by a page list through the pdf object.
    ''' </summary>
    Public Function SplitDeletePageList(ByVal Pagelist As String, Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal doDelete As Boolean = False) As Boolean Implements iPDFControl.SplitDeletePageList
        On Error Resume Next
        Dim tmp As Boolean = Me.pdf.SplitDeletePageList(Pagelist, BasePath, BaseFileName, doDelete)
        Err.Clear()
        Return tmp
    End Function

    Public Function SplitPagesByBookmark(Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal BookmarkLevel As Integer = 0) As Boolean Implements iPDFControl.SplitPagesByBookmark
        On Error Resume Next
        ' Negative bookmark levels are raised to 0 before the split.
        If BookmarkLevel < 0 Then
            BookmarkLevel = 0
        End If
        Dim tmp As Boolean = Me.pdf.SplitPagesByBookmakr(BasePath, BaseFileName, BookmarkLevel)
        Err.Clear()
        Return tmp
    End Function
    Public Function SplitPages(Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal EveryXPages As Integer = 1, Optional ByVal StartPage As Integer = 1, Optional ByVal EndPage As Integer = -1) As Boolean Implements iPDFControl.SplitPages
        On Error Resume Next
        ' The split size is at least one page; StartPage and EndPage, -1 by default, are passed on
        ' unchanged.
        If EveryXPages < 1 Then
            EveryXPages = 1
        End If
        Dim tmp As Boolean = Me.pdf.SplitPages(BasePath, BaseFileName, EveryXPages, StartPage, EndPage)
        Err.Clear()
        Return tmp
    End Function
    ''' <summary>
    ''' A page below 1 is replaced by Current_Page when one is known; otherwise it is passed on as
    ''' given.
    ''' </summary>
    Public Function ExtractCurrentPage(ByVal FileName As String, Optional ByVal Page As Integer = -1) As Boolean Implements iPDFControl.ExtractCurrentPage
        On Error Resume Next
        If Me.Current_Page > 0 Then
            If Page < 1 Then
                Page = Me.Current_Page
            End If
        End If
        Dim tmp As Boolean = Me.pdf.ExtractCurrentPage(FileName, Page)
        Err.Clear()
        Return tmp
    End Function
    ''' <summary>
    ''' Same page default as ExtractCurrentPage; the image is written at DPI, 300 unless given.
    ''' </summary>
    Public Function SaveCurrentPageAsImage(ByVal FileName As String, Optional ByVal Page As Integer = -1, Optional ByVal DPI As Integer = 300) As Boolean Implements iPDFControl.SaveCurrentPageAsImage
        On Error Resume Next
        If Me.Current_Page > 0 Then
            If Page < 1 Then
                Page = Me.Current_Page
            End If
        End If
        Dim tmp As Boolean = Me.pdf.SaveCurrentPageAsImage(FileName, Page, DPI)
        Err.Clear()
        Return tmp
    End Function
    ''' <summary>
    ''' Page defaults to Current_Page. After a successful delete the bar range shrinks and the same
    ''' page number is drawn and reported.
    ''' </summary>
    Public Function DeletePage(Optional ByVal Page As Integer = -1) As Boolean Implements iPDFControl.DeletePage
        On Error Resume Next
        If Me.Current_Page > 0 Then
            If Page < 1 Then
                Page = Me.Current_Page
            End If
        End If
        Dim tReturn As Boolean
        ' After a deletion the same page number is drawn again, so the view shows the page that
        ' followed the deleted one, or the new last page.
        If Me.pdf.DeletePage(Page) Then
            tReturn = True
            ' Deleting page 5 of 5 leaves 4 pages, so page 5 is clamped to 4.
            If Page > Me.pdf.Pages Then
                Page = Me.pdf.Pages
            End If
            If Me.pdf.Pages > 0 Then
                ' The bar's maximum changes only while pages remain, since its minimum is 1.
                HScrollBar1.Maximum = Me.pdf.Pages
            End If
            Me.Current_Page = Page
            Me.pdf.DrawOnControl(Me.Panel1, Page)
            Me.Current_Page = Page
            If Page > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                NewPage(Page, Me.pdf.Pages)
                RaiseEvent PageOF(Page, Me.pdf.Pages)
            End If
        End If

        Err.Clear()
        Return tReturn
    End Function
    ''' <summary>
    ''' Document bytes read from or written to the pdf object; Render_PDF writes back through this
    ''' after stamping.
    ''' </summary>
    Public Property PDFVariant() As Byte() Implements iPDFControl.PDFVariant
        Get
            On Error Resume Next
            Return Me.pdf.PDFVariant
        End Get
        Set(ByVal value As Byte())
            On Error Resume Next
            Me.pdf.PDFVariant = value
        End Set
    End Property
    ''' <summary>
    ''' Widths under 10 pixels are replaced by 300. Page -1 is passed on unchanged.
    ''' </summary>
    Public Sub CopyImage2Clipboard(Optional ByVal Page As Integer = -1, Optional ByVal WidthInPixel As Integer = 600) Implements iPDFControl.CopyImage2Clipboard
        On Error Resume Next
        If WidthInPixel < 10 Then
            WidthInPixel = 300
        End If
        Me.pdf.CopyImage2Clipboard(Page, WidthInPixel)
        Err.Clear()
    End Sub
    ''' <summary>
    ''' After a successful insert, the page after the insertion point becomes current when AfterPage
    ''' is positive. LastPage is set to AfterPage + 1 in every case, which is 0 for the default -1.
    ''' </summary>
    Public Function InsertDocument(ByVal NewDocumentPath As String, Optional ByVal AfterPage As Integer = -1) As Boolean Implements iPDFControl.InsertDocument
        On Error Resume Next
        Dim tReturn As Boolean
        If Me.pdf.InsertDocument(NewDocumentPath, AfterPage) Then
            tReturn = True
            If AfterPage > 0 Then
                Me.Current_Page = AfterPage + 1
            End If
            Me.LastPage = AfterPage + 1
            If Me.Current_Page > 0 Then
                RaiseEvent PageOF(Me.Current_Page, Me.Pages)
            End If

        End If
        Err.Clear()
        Return tReturn
    End Function
    ''' <summary>
    ''' One-shot: the timer stops itself, then raises the saved mouse-up for the host.
    ''' </summary>
    Private Sub RightDoubleClickTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RightDoubleClickTimer.Tick
        Me.RightDoubleClickTimer.Enabled = False
        RaiseEvent PDF_MouseUp(Me.tsender, Me.te)
    End Sub
    ''' <summary>
    ''' Moves a page through the pdf object and then shows it at its new place from the top. It
    ''' returns True as an Object on success and Nothing otherwise, including when source and target
    ''' are equal.
    ''' </summary>
    Public Function MovePageTo(ByVal TargetPage As Integer, Optional ByVal SourcePage As Integer = -1) As Object Implements iPDFControl.MovePageTo
        On Error Resume Next
        Dim tempHeigth As Integer
        Dim PDFHeigth As Double = -1
        Dim PDFwidth As Double = -1
        Dim settedHeigh As Integer = -1
        ' Equal numbers return before any defaults are applied, so a target of -1 with the default
        ' source also returns Nothing.
        If TargetPage = SourcePage Then
            Return Nothing
        End If
        ' The source falls back to Current_Page, then LastPage, then 1, and is capped at the page
        ' count.
        If SourcePage < 1 Then
            SourcePage = Me.Current_Page
        End If
        If SourcePage < 1 Then
            SourcePage = Me.LastPage
        End If
        If SourcePage < 1 Then
            SourcePage = 1
        End If
        If SourcePage > Me.pdf.Pages Then
            SourcePage = Me.pdf.Pages
        End If
        Dim tReturn As Object
        If Me.pdf.MovePageTo(TargetPage, SourcePage) = True Then
            tReturn = True
            Me.HScrollBar1.Value = TargetPage
            Me.Current_Page = TargetPage
            ' Draws directly, because setting HScrollBar1.Value in code does not raise its Scroll
            ' handler.
            If Me.HLock <> "true" Then
                Me.HLock = "true"
                Me.StartYMove = 0
                Me.VScrollBar1.Value = 1
                Me.Panel1.Top = 0
                Me.LastPage = Me.HScrollBar1.Value
                PDFwidth = Me.pdf.X(Me.LastPage)
                PDFHeigth = Me.pdf.Y(Me.LastPage)
                If PDFwidth > 1 And PDFHeigth > 1 Then
                    settedHeigh = Me.Panel1.Width * (PDFHeigth / PDFwidth)
                    If settedHeigh > 1 Then
                        Me.Panel1.Height = settedHeigh
                        tempHeigth = Me.Panel1.Height - Me.Height
                        If tempHeigth > -15 Then
                            Me.VScrollBar1.Maximum = tempHeigth
                        End If
                    End If
                End If
                Me.pdf.DrawOnControl(Me.Panel1, Me.HScrollBar1.Value)
                Me.Current_Page = Me.HScrollBar1.Value
                If Me.HScrollBar1.Value > 0 And Me.pdf.Pages > 0 And PDFPath <> "" Then
                    NewPage(Me.HScrollBar1.Value, Me.pdf.Pages)
                End If
                Me.StartYMove = 0
                Me.HLock = ""
            End If
        End If
        Err.Clear()
        Return tReturn
    End Function
    ''' <summary>
    ''' Clears the pdf object's caches; ClearSelectionBox and the edit methods call this after
    ''' changes so the next drawing is fresh.
    ''' </summary>
    Public Sub ClearCaches() Implements iPDFControl.ClearCaches
        On Error Resume Next
        Me.pdf.ClearCaches()
        Err.Clear()
    End Sub
    ' <summary >
    ' Returns simple Text Information for a Single PDF Page
    ' </summary >
    Public ReadOnly Property PageContent(Optional ByVal PageContentNo As Integer = -1) As String Implements iPDFControl.PageContent
        Get
            ' The page defaults to Current_Page, then 1, and is capped at the page count; the zero
            ' region asks for the whole page.
            On Error Resume Next
            If PageContentNo < 1 Then
                PageContentNo = Me.Current_Page
            End If
            If PageContentNo < 1 Then
                PageContentNo = 1
            End If
            If PageContentNo > Me.pdf.Pages Then
                PageContentNo = Me.pdf.Pages
            End If
            Err.Clear()
            Return Me.pdf.PageContent(PageContentNo, 0, 0, 0, 0)
        End Get
    End Property
    ''' <summary>
    ''' Copies text from a region given in panel pixels, or from the whole page when no region is
    ''' given. A region needs a positive left or top and a positive width and height.
    ''' </summary>
    Public Sub CopyRegionAsText2Clipboard(Optional ByVal CopyPageNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0) Implements iPDFControl.CopyRegionAsText2Clipboard
        On Error Resume Next
        Dim nX As Integer = -1
        Dim nY As Integer = -1
        Dim nWidth As Integer = -1
        Dim nHeigth As Integer = -1
        Dim tmpC As String = ""
        If CopyPageNo < 1 Then
            CopyPageNo = Me.Current_Page
        End If
        If CopyPageNo < 1 Then
            CopyPageNo = 1
        End If
        If CopyPageNo > Me.pdf.Pages Then
            CopyPageNo = Me.pdf.Pages
        End If

        If (Left > 0 Or Top > 0) And Width > 0 And Height > 0 Then
            Dim PageX As Integer = Me.pdf.X(CopyPageNo)
            Dim PageY As Integer = Me.pdf.Y(CopyPageNo)
            ' Pixels are scaled from the background image to page units, and the vertical axis is
            ' flipped so top 0 maps to the page's Y. For a 483x683 image, a 595x842 page and a box
            ' at (100,200) of 120x60, this gives X 123, Y 595, width 148 and height 74.
            nX = Left / Me.Panel1.BackgroundImage.Width * PageX
            nY = PageY - Top / Me.Panel1.BackgroundImage.Height * PageY
            nWidth = Width / Me.Panel1.BackgroundImage.Width * PageX
            nHeigth = Height / Me.Panel1.BackgroundImage.Height * PageY
            Me.pdf.CopyPageAsText2Clipboard(CopyPageNo, nX, nY, nWidth, nHeigth)
            ' The selection box is cleared once its region has been copied.
            ClearSelectionBox()
            RectExists = False
        Else
            Me.pdf.CopyPageAsText2Clipboard(CopyPageNo, 0, 0, 0, 0)
        End If
        Err.Clear()
    End Sub
    ' <summary>
    ' Retunrs the PanelWidth
    ' </summary>
    Public ReadOnly Property PanelWidth() As Double Implements iPDFControl.PanelWidth
        Get
            ' Width of the rendered page image. Every panel-to-page conversion divides by this
            ' rather than by Panel1's size.
            Return Me.Panel1.BackgroundImage.Width
        End Get
    End Property
    ' <summary>
    ' Retunrs the PanelHeight
    ' </summary>
    Public ReadOnly Property PanelHeight() As Double Implements iPDFControl.PanelHeight
        Get
            ' Height of the rendered page image, the vertical base for the same conversions.
            Return Me.Panel1.BackgroundImage.Height
        End Get
    End Property
    ''' <summary>
    ''' Converts a box from panel pixels to page units in place, using the same scaling and vertical
    ''' flip as CopyRegionAsText2Clipboard. The ByRef values are replaced only if every step
    ''' succeeded, for example when a background image exists.
    ''' </summary>
    Public Sub ScaleSize(ByVal PageNumber As Integer, ByRef Left As Double, ByRef Top As Double, ByRef Width As Double, ByRef Height As Double) Implements iPDFControl.ScaleSize
        On Error Resume Next
        Dim nX As Double = -1
        Dim nY As Double = -1
        Dim nWidth As Double = -1
        Dim nHeigth As Double = -1
        If PageNumber < 1 Then
            PageNumber = Me.Current_Page
        End If
        If PageNumber < 1 Then
            PageNumber = 1
        End If
        If PageNumber > Me.pdf.Pages Then
            PageNumber = Me.pdf.Pages
        End If

        Dim PageX As Long = Me.pdf.X(PageNumber)
        Dim PageY As Long = Me.pdf.Y(PageNumber)
        Err.Clear()
        ' Each input is rounded to a whole pixel first, but the results stay as Double.
        nX = CLng(Left) / Me.Panel1.BackgroundImage.Width * PageX
        nY = PageY - CLng(Top) / Me.Panel1.BackgroundImage.Height * PageY
        nWidth = CLng(Width) / Me.Panel1.BackgroundImage.Width * PageX
        nHeigth = CLng(Height) / Me.Panel1.BackgroundImage.Height * PageY
        If Err.Number = 0 Then
            Left = nX
            Top = nY
            Width = nWidth
            Height = nHeigth
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The image file must exist. Its box is converted from panel pixels to page units with the
    ''' vertical flip before being passed on; on success the caches and the selection box are
    ''' cleared.
    ''' </summary>
    Public Function Addimage(ByVal ImagePath As String, ByVal PageNumber As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, Optional ByVal Scaled As Boolean = False) As Boolean Implements iPDFControl.Addimage
        On Error Resume Next
        Dim tReturn As Boolean
        Dim nX As Integer = -1
        Dim nY As Integer = -1
        Dim nWidth As Integer = -1
        Dim nHeigth As Integer = -1
        If PageNumber < 1 Then
            PageNumber = Me.Current_Page
        End If
        If PageNumber < 1 Then
            PageNumber = 1
        End If
        If PageNumber > Me.pdf.Pages Then
            PageNumber = Me.pdf.Pages
        End If
        If ImagePath <> "" Then
            If File.Exists(ImagePath) Then
                Dim PageY As Integer = Me.pdf.Y(PageNumber)
                Dim PageX As Integer = Me.pdf.X(PageNumber)
                nX = CLng(Left) / Me.Panel1.BackgroundImage.Width * PageX
                nY = PageY - CLng(Top) / Me.Panel1.BackgroundImage.Height * PageY
                nWidth = CLng(Width) / Me.Panel1.BackgroundImage.Width * PageX
                nHeigth = CLng(Height) / Me.Panel1.BackgroundImage.Height * PageY
                If Me.pdf.Addimage(ImagePath, PageNumber, nX, nY, nWidth, nHeigth, Scaled) = True Then
                    ClearCaches()
                    ClearSelectionBox()
                    RectExists = False
                    tReturn = True
                End If

            End If
        End If
        GC.Collect()
        Err.Clear()
        Return tReturn
    End Function
    ''' <summary>
    ''' Copies the whole page's text; the page defaults to Current_Page, then 1, and is capped at
    ''' the page count.
    ''' </summary>
    Public Sub CopyPageAsText2Clipboard(Optional ByVal CopyPageNo As Integer = -1) Implements iPDFControl.CopyPageAsText2Clipboard
        On Error Resume Next
        If CopyPageNo < 1 Then
            CopyPageNo = Me.Current_Page
        End If
        If CopyPageNo < 1 Then
            CopyPageNo = 1
        End If
        If CopyPageNo > Me.pdf.Pages Then
            CopyPageNo = Me.pdf.Pages
        End If
        Me.pdf.CopyPageAsText2Clipboard(CopyPageNo, 0, 0, 0, 0)
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Does not move the bar now; it sets Jump2Top so the next DrawPDF starts at the top of the
    ''' page.
    ''' </summary>
    Public Sub resetVscrollbar() Implements iPDFControl.resetVscrollbar
        On Error Resume Next
        If Me.resetVscrollbarLock <> "true" Then
            Me.Jump2Top = True

            Me.resetVscrollbarLock = ""
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The file must exist. If UseMenuPosition was set, it is placed at LastPageMenuPos converted
    ''' to page units with the vertical flip; otherwise -1,-1 is passed. The page is redrawn
    ''' afterwards and the position flag cleared.
    ''' </summary>
    Public Function EmbedFile(ByVal FilePath As String, Optional ByVal UsePage As Integer = -1) As Boolean Implements iPDFControl.EmbedFile
        On Error Resume Next
        Dim MouseX As Double = -1
        Dim MouseY As Double = -1
        Dim PosX As Integer = -1
        Dim PosY As Integer = -1
        Dim PageX As Integer = -1
        Dim PageY As Integer = -1
        Dim pReturn As Boolean = False
        If File.Exists(FilePath) = True Then
            If Me.UsePosition = True Then
                Err.Clear()
                If UsePage < 1 Then
                    UsePage = 1
                End If
                PageX = Me.pdf.X(UsePage)
                PageY = Me.pdf.Y(UsePage)
                ' Example: menu point (100,200) on a 483x683 image with a 595x842 page gives 123
                ' and 247, so the Y passed is 842 - 247 = 595.
                MouseX = Me.LastPageMenuPos.X / Me.Panel1.BackgroundImage.Width * PageX
                MouseY = Me.LastPageMenuPos.Y / Me.Panel1.BackgroundImage.Height * PageY
                If MouseX > -1 And MouseY > -1 And Err.Number = 0 Then
                    PosX = MouseX
                    PosY = PageY - CInt(MouseY)
                    If Err.Number <> 0 Then
                        PosX = -1
                        PosY = -1
                    End If
                End If
            End If
            ' A converted position is used only when it lies inside page 1's X and Y values;
            ' otherwise the pdf object chooses the position.
            If PosX > -1 And PosY > -1 And PosX < Me.pdf.X(1) + 1 And PosY < Me.pdf.Y(1) - 1 Then
                pReturn = Me.pdf.EmbedFile(FilePath, UsePage, PosX, PosY)
            Else
                pReturn = Me.pdf.EmbedFile(FilePath, UsePage, -1, -1)
            End If
            Me.pdf.ClearCaches()
            Me.pdf.DrawOnControl(Me.Panel1, Me.HScrollBar1.Value)
            Me.UsePosition = False
            ' Goes through the UseMenuPosition setter, which clears UsePosition again.
            Me.UseMenuPosition = False
        End If
        Err.Clear()
        Return pReturn
    End Function
    ''' <summary>
    ''' Fingerprint string from the pdf object.
    ''' </summary>
    Public ReadOnly Property DocumentFingerPrint() As String Implements iPDFControl.DocumentFingerPrint
        Get
            On Error Resume Next
            Return Me.pdf.DocumentFingerPrint
        End Get
    End Property
    ''' <summary>
    ''' Panel point of the last page menu, in the same pixels as the background image; EmbedFile
    ''' converts it.
    ''' </summary>
    Public WriteOnly Property PageMenuPos() As Point Implements iPDFControl.PageMenuPos
        Set(ByVal value As Point)
            On Error Resume Next
            Me.LastPageMenuPos = value
        End Set
    End Property

    ''' <summary>
    ''' Switches EmbedFile between the menu point and the default position.
    ''' </summary>
    Public WriteOnly Property UseMenuPosition() As Boolean Implements iPDFControl.UseMenuPosition
        Set(ByVal value As Boolean)
            On Error Resume Next
            Me.UsePosition = value
        End Set
    End Property
    ''' <summary>
    ''' Returns text for a region given in panel pixels, converted as in CopyRegionAsText2Clipboard,
    ''' or for the whole page. The page defaults to Current_Page but is not capped here.
    ''' </summary>
    Public ReadOnly Property PageText(Optional ByVal CopyPageNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0) As String Implements iPDFControl.PageText
        Get
            On Error Resume Next
            Dim nX As Integer = -1
            Dim nY As Integer = -1
            Dim nWidth As Integer = -1
            Dim nHeigth As Integer = -1
            If CopyPageNo < 1 And Me.Current_Page > 0 Then
                CopyPageNo = Me.Current_Page
            End If
            Err.Clear()

            If (Left > 0 Or Top > 0) And Height > 0 And Width > 0 Then
                Dim hallo As String
                Dim PageX As Integer = Me.pdf.X(CopyPageNo)
                Dim PageY As Integer = Me.pdf.Y(CopyPageNo)
                nX = Left / Me.Panel1.BackgroundImage.Width * PageX
                nY = PageY - Top / Me.Panel1.BackgroundImage.Height * PageY
                nWidth = Width / Me.Panel1.BackgroundImage.Width * PageX
                nHeigth = Height / Me.Panel1.BackgroundImage.Height * PageY
                Return Me.pdf.PageText(CopyPageNo, nX, nY, nWidth, nHeigth)
                ClearSelectionBox()
                RectExists = False
                Return hallo
            Else
                Return Me.pdf.PageText(CopyPageNo, 0, 0, 0, 0)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Passes the whole page, Current_Page by default, to the pdf object's SpeakPage.
    ''' </summary>
    Public Sub SpeakPage(Optional ByVal CopyPageNo As Integer = -1) Implements iPDFControl.SpeakPage
        On Error Resume Next
        If CopyPageNo < 1 And Me.Current_Page > 0 Then
            CopyPageNo = Me.Current_Page
        End If
        Me.pdf.SpeakPage(CopyPageNo, 0, 0, 0, 0)
        Err.Clear()
    End Sub
    ' <summary>
    ' Sets the AdornmentCursor to the acctual AdornmentType
    ' </summary>
    Private Sub SetAdornmentCursor()
        ' Index order follows CalcAdornments: corners 0 and 4 get the NW-SE diagonal, corners 2
        ' and 6 the NE-SW diagonal, edge midpoints 1 and 5 the vertical arrow, and 3 and 7 the
        ' horizontal arrow.
        On Error Resume Next
        If Me.ActiveAdornment <> -1 Then
            Select Case Me.ActiveAdornment
                Case 0
                    Me.Cursor = Cursors.SizeNWSE
                Case 1
                    Me.Cursor = Cursors.SizeNS
                Case 2
                    Me.Cursor = Cursors.SizeNESW
                Case 3
                    Me.Cursor = Cursors.SizeWE
                Case 4
                    Me.Cursor = Cursors.SizeNWSE
                Case 5
                    Me.Cursor = Cursors.SizeNS
                Case 6
                    Me.Cursor = Cursors.SizeNESW
                Case 7
                    Me.Cursor = Cursors.SizeWE
            End Select
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ' <summary>
    ' Drawing the Boxes onto the Control
    ' and setting the Images around the Rectangle
    ' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Draws the box only when it has a start point, a positive size and a loaded document. It
        ' is solid while the mouse is outside and dashed with its grips while inside.
        On Error Resume Next
        If (DragRect.X > 0 Or DragRect.Y > 0) And DragRect.Width > 0 And DragRect.Height > 0 Then
            If RectExists = True And PDFPath <> "" Then
                Dim g As Graphics = e.Graphics
                If MouseInRect = False Then
                    g.DrawRectangle(Me.LinePen(0), DragRect.X, DragRect.Y, DragRect.Width, DragRect.Height)
                Else
                    g.DrawRectangle(Me.LinePen(1), DragRect.X, DragRect.Y, DragRect.Width, DragRect.Height)
                    g.DrawRectangles(Pens.Black, Me.Adornments)
                End If
            End If
        End If
        Err.Clear()
    End Sub
    ' <summary>
    ' Returns the PDFBookMarkCount
    ' </summary>
    Public ReadOnly Property BookMarkCount() As Integer Implements iPDFControl.BookMarkCount
        Get
            ' Bookmark count from the pdf object.
            Return Me.pdf.BookMarkCount
        End Get
    End Property
    ''' <summary>
    ''' Zeroing all four values puts DragRect back into the no-start-point state that MouseUp and
    ''' Panel1_Paint test for. The pdf caches are cleared as well.
    ''' </summary>
    Public Sub ClearSelectionBox() Implements iPDFControl.ClearSelectionBox
        On Error Resume Next
        DragRect.X = 0
        DragRect.Y = 0
        DragRect.Width = 0
        DragRect.Height = 0
        RectExists = False
        ClearCaches()
        Err.Clear()
    End Sub
    Private Sub pdf_OpenPass(ByVal thePass As String) Handles pdf.OpenPass
        ' An empty password is not passed on to the host.
        If thePass <> "" Then
            RaiseEvent Open_Pass(thePass)
        End If
    End Sub
    ' <summary>
    ' Encrypting the Document with this password
    ' </summary>
    Public Property PDFPass() As String Implements iPDFControl.PDFPass
        Get
            ' Returns the pdf object's password, or an empty string if the call raises.
            On Error Resume Next
            Dim tmp As String = Me.pdf.PDFPass
            Err.Clear()
            Return tmp
        End Get
        Set(ByVal value As String)
            On Error Resume Next
            ' An empty value is ignored, so this setter never clears the password.
            If value <> "" Then
                Me.pdf.PDFPass = value
            End If
            Err.Clear()
        End Set
    End Property
    ' <summary>
    ' Return a RichTextBoxEXControl to the Host
    ' </summary>
    Private ReadOnly Property RichTextBox(ByVal PageNumber As Integer, ByVal Name As String, ByVal BoxSize As System.Drawing.Size, ByVal BoxLocation As System.Drawing.Point) As RichTextBoxEx
        Get
            ' Builds a RichTextBoxEx bound to a page and adds it to Panel1. It is sized so that
            ' its text area covers BoxSize at BoxLocation, and it stores that area as fractions of
            ' the panel for PDFControl_Resize.
            On Error Resume Next
            Dim tmpReturn As RichTextBoxEx
            tmpReturn = New RichTextBoxEx
            Dim tSize As Size = BoxSize
            Dim tPoint As Point = BoxLocation

            ' The page defaults to Current_Page and is capped at the page count.
            If PageNumber < 1 Then
                PageNumber = Me.Current_Page
            End If
            If PageNumber > Me.pdf.Pages Then
                PageNumber = Me.pdf.Pages
            End If
            'this is the important Line
            'The RichTextBox mother key wants to call back
            'In this Callback it is then possible to get the true
            'Pixel bmp image
            'this is the only call back
            AddHandler tmpReturn.RenderPDF, AddressOf Render_PDF

            ' The control grows by the toolbar height and moves up by it. A 120x60 box at
            ' (100,200) with a 25-pixel toolbar becomes 120x85 at (100,175).
            tSize.Height += tmpReturn.ToolBarHeight
            tPoint.Y -= tmpReturn.ToolBarHeight
            tmpReturn.Visible = False
            tmpReturn.PDFIndexName = regi.RandVal
            If Name = "" Then
                Name = tmpReturn.PDFIndexName
            End If

            tmpReturn.ShowControlOnPDFPage = PageNumber

            tmpReturn.Size = tSize
            tmpReturn.Location = tPoint
            ' Fractions exclude the toolbar. On a 483x683 panel that box stores top 200/683, left
            ' 100/483, width 120/483 and height 60/683, and the creation height is 683.
            tmpReturn.Top_Percent = (tPoint.Y + tmpReturn.ToolBarHeight) / Me.Panel1.Height
            tmpReturn.Left_Percent = tPoint.X / Me.Panel1.Width
            tmpReturn.Width_Percent = tSize.Width / Me.Panel1.Width
            tmpReturn.Height_Percent = (tSize.Height - tmpReturn.ToolBarHeight) / Me.Panel1.Height
            tmpReturn.Creation_MotherHeight = Me.Panel1.Height
            tmpReturn.SaveToolStripButton.Visible = True
            tmpReturn.PrintToolStripButton.Visible = True
            tmpReturn.CopyToolStripButton.Visible = True
            tmpReturn.PasteToolStripButton.Visible = True
            tmpReturn.BulletsToolStripButton.Visible = True
            tmpReturn.OpenToolStripButton.Visible = True
            tmpReturn.rtb.BorderStyle = BorderStyle.Fixed3D
            Me.Panel1.Controls.Add(tmpReturn)
            tmpReturn.Visible = True
            Err.Clear()
            Return tmpReturn
        End Get
    End Property
    ' <summary>
    ' RichTextBoxEx wants to stamp its images on the PDF
    ' </summary>
    Private Sub Render_PDF(ByRef sender As RichTextBoxEx)
        ' Called back by a RichTextBoxEx to stamp its text into the current page. It renders the
        ' text to PDF bytes at 72 DPI with the box's zoom (1.0 if that cannot be read), converts
        ' the box's text area to page units, removes the box, stamps, then refreshes and redraws
        ' the page.
        On Error Resume Next
        Dim pdfX As Integer
        Dim pdfY As Integer
        Dim pageX As Integer
        Dim pageY As Integer
        Dim PDFVariant As Byte() = Nothing
        pageX = -1
        pageY = -1
        pdfX = -1
        pdfY = -1
        Dim SenderZoom As Single = 1.0
        Dim DPI As Integer = 72

        Err.Clear()
        SenderZoom = sender.Zoom
        If Err.Number <> 0 Then
            Err.Clear()
            SenderZoom = 1.0
        End If

        DPI = 72
        If Me.RenderRTF2PDF(sender.rtb, PDFVariant, DPI, SenderZoom) = True Then
            If Me.Current_Page < 0 Then
                Me.Current_Page = 1
            End If
            pageX = Me.pdf.X(Me.Current_Page)
            pageY = Me.pdf.Y(Me.Current_Page)
            ' The position uses pageX and pageY before they are reused for the size. Y adds the
            ' toolbar height so it measures from the top of the text area, then flips to the
            ' page's vertical axis.
            pdfX = sender.Location.X / Me.Panel1.BackgroundImage.Width * pageX


            pdfY = pageY - (sender.Location.Y + sender.ToolBarHeight) / Me.Panel1.BackgroundImage.Height * pageY

            pageX = sender.Size.Width / Me.Panel1.BackgroundImage.Width * pageX


            pageY = (sender.Size.Height - sender.ToolBarHeight) / Me.Panel1.BackgroundImage.Height * pageY
            ' The box is removed before stamping so it does not cover the stamped text once the
            ' page is redrawn.
            Me.RemoveRichTextBox(sender)
            Me.Panel1.Refresh()
            If Me.pdf.StampPDF2PDF(PDFVariant, Me.Current_Page, pdfX, pdfY, pageX, pageY) = True Then
                Me.ClearSelectionBox()
                Me.pdf.ClearCaches()
                Me.ClearCaches()
                ' Reads the stamped bytes from the pdf object and writes them back through
                ' PDFVariant before the page is redrawn.
                Me.PDFVariant = Me.pdf.PDFVariant
                Me.DrawPDF(Me.Current_Page)
                RaiseEvent PageChanged()

                RaiseEvent PageOF(Me.Current_Page, Me.Pages)
                Me.Panel1.Focus()
            End If
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Hides the box and detaches Render_PDF before removing and disposing it, so a disposed box
    ''' cannot call back.
    ''' </summary>
    Private Sub RemoveRichTextBox(ByRef RTB As RichTextBoxEx)
        On Error Resume Next
        RTB.Visible = False
        RemoveHandler RTB.RenderPDF, AddressOf Render_PDF
        Me.Panel1.Controls.Remove(RTB)
        RTB.Dispose()
        RTB = Nothing
        Err.Clear()
    End Sub
    ' <summary>
    ' This methods adds a RichTextBoxEx onto the Panel1
    ' It uses the Current Page.
    ' So if no Page is defined, pls makeSure, that a valid PDFDocument
    ' has been loaded before
    ' </summary>
    Public Function AddRichTextBox(ByVal PageNumber As Integer, ByVal BoxSize As Size, ByVal BoxLocation As Point, ByRef New_Box As System.Windows.Forms.RichTextBox) As Boolean Implements iPDFControl.AddRichTextBox
        ' Adds a text box for the page, Current_Page when below 1, and hands out its inner
        ' RichTextBox through New_Box. LastBox is set whether or not that succeeded.
        On Error Resume Next
        Dim Tmp As RichTextBoxEx
        Dim tmpReturn As Boolean = False
        If PageNumber < 1 Then
            PageNumber = Me.Current_Page
        End If
        Tmp = Me.RichTextBox(PageNumber, "", BoxSize, BoxLocation)
        Err.Clear()
        Tmp.Visible = True
        If Err.Number = 0 Then
            tmpReturn = True
            Tmp.Refresh()
            New_Box = Tmp.rtb


            New_Box.Refresh()
            ClearSelectionBox()
            RectExists = False
        End If
        LastBox = Tmp
        GC.Collect()
        Err.Clear()
        Return tmpReturn
    End Function
    ''' <summary>
    ''' Renders the given box to PDF bytes through the pdf object with the flag False, at the given
    ''' DPI and zoom.
    ''' </summary>
    Public Function RenderRTF2PDF(ByRef rtfBox As System.Windows.Forms.RichTextBox, ByRef PDFVariant As Byte(), Optional ByVal DPI As Integer = 72, Optional ByVal zoom As Single = 1.0) As Boolean Implements iPDFControl.RenderRTF2PDF
        On Error Resume Next
        Return Me.pdf.RenderRTF2PDF(rtfBox, PDFVariant, DPI, False, zoom)
    End Function
    ''' <summary>
    ''' Renders LastBox's text at 96 DPI and zoom 1; the bytes are held only in the local variable.
    ''' </summary>
    Public Sub RenderRTF2PDF()
        Dim PDFVariant As Byte()
        Dim pReturn As System.Windows.Forms.RichTextBox
        PDFVariant = Nothing
        pReturn = Nothing
        Me.pdf.RenderRTF2PDF(Me.LastBox.rtb, PDFVariant, 96, False, 1.0!)
    End Sub
    ''' <summary>
    ''' Inserts a page at PageNumber, defaulting to Current_Page, then 1. Numbers above Pages + 1
    ''' are set to Pages, so with 4 pages a 6 becomes 4 while 5 is kept.
    ''' </summary>
    Public Sub InsertPage(Optional ByVal PageNumber As Integer = 0) Implements iPDFControl.InsertPage
        On Error Resume Next
        If PageNumber < 1 Then
            PageNumber = Me.Current_Page
        End If
        If PageNumber < 1 Then
            PageNumber = 1
        End If
        If PageNumber > Me.pdf.Pages + 1 Then
            PageNumber = Me.pdf.Pages
        End If
        Me.pdf.InsertPage(PageNumber)
        Me.Current_Page = PageNumber
        ClearSelectionBox()
        ClearCaches()

        RaiseEvent PageOF(PageNumber, Me.pdf.Pages)
        Err.Clear()
    End Sub
    ' <summary>
    ' Rotates the Page right or left
    ' </summary>
    Public Function Rotate(Optional ByVal DoRight As Boolean = True, Optional ByVal PageNumber As Integer = -1) As Boolean Implements iPDFControl.Rotate
        ' Rotates right when DoRight is True, otherwise left, on PageNumber or Current_Page,
        ' capped at the page count. Caches and the selection box are cleared only on success.
        On Error Resume Next
        Dim tmpReturn As Boolean = False
        If PageNumber < 1 Then
            PageNumber = Me.Current_Page
        End If
        If PageNumber > Me.Pages Then
            PageNumber = Me.Pages
        End If
        tmpReturn = Me.pdf.Rotate(DoRight, PageNumber)
        If tmpReturn Then
            ClearCaches()
            ClearSelectionBox()
        End If
        Err.Clear()
        Return tmpReturn
    End Function
    ''' <summary>
    ''' The pdf object's working object, returned as is.
    ''' </summary>
    Public ReadOnly Property WorkingObject() As Object Implements iPDFControl.WorkingObject
        Get
            Return Me.pdf.WorkingObject
        End Get
    End Property
    Public Function SignDocument(ByVal Document2Sign As String, ByVal TargetDocument As String, Optional ByVal SignPage As Long = 1L, Optional ByVal SignInvisible As Boolean = False, Optional ByVal SLeft As Integer = 0, Optional ByVal SigTop As Integer = 0, Optional ByVal SWidth As Integer = 0, Optional ByVal SHeight As Integer = 0) As Boolean Implements iPDFControl.SignDocument
        ' Signs Document2Sign, which must exist, into TargetDocument, which defaults to the
        ' source. The signature box is converted from panel pixels to page units; on success
        ' PDFPath points at the target.
        On Error Resume Next
        Dim nX As Integer = -1
        Dim nY As Integer = -1
        Dim nWidth As Integer = -1
        Dim nHeigth As Integer = -1
        Dim AnOtherPath As Byte() = New Byte() {}

        If SignPage < 1L Then
            SignPage = Me.Current_Page
        End If
        If SignPage < 1L Then
            SignPage = 1L
        End If
        If SignPage > Me.pdf.Pages Then
            SignPage = Me.pdf.Pages
        End If
        Dim tReturn As Boolean = False
        If Not File.Exists(Document2Sign) Then
            Document2Sign = ""
        End If
        If TargetDocument = "" Then
            TargetDocument = Document2Sign
        End If
        If Document2Sign <> "" Then
            ' A missing width or height makes the signature invisible, with a zero box and page 0.
            If SHeight < 1 Or SWidth = 0 Or SignPage < 1L Then
                SLeft = 0
                SigTop = 0
                SHeight = 0
                SWidth = 0
                SignInvisible = True
                SignPage = 0L
            End If
            Dim PageX As Integer = Me.pdf.X(SignPage)
            Dim PageY As Integer = Me.pdf.Y(SignPage)
            nX = CLng(SLeft) / Me.Panel1.BackgroundImage.Width * PageX
            nY = PageY - CLng(SigTop) / Me.Panel1.BackgroundImage.Height * PageY
            nWidth = CLng(SWidth) / Me.Panel1.BackgroundImage.Width * PageX
            nHeigth = CLng(SHeight) / Me.Panel1.BackgroundImage.Height * PageY

            If Me.pdf.SignDocument(Document2Sign, TargetDocument, SignPage, SignInvisible, nX, nY, nWidth, nHeigth) = True Then
                ClearCaches()
                ClearSelectionBox()
                RectExists = False
                PDFPath = ""
                tReturn = True
                ' On success Mem_variant is replaced by an empty array, so a later "mem" load does
                ' not pick up the unsigned bytes.
                Me.Mem_variant = AnOtherPath
                If SignPage > 0L Then
                    Me.Current_Page = SignPage
                End If

                PDFPath = TargetDocument
            Else
                tReturn = False
            End If
        End If
        Err.Clear()
        Return tReturn
    End Function

    ''' <summary>
    ''' Relays the pdf object's TriggerEvents to the host.
    ''' </summary>
    Private Sub pdf_TriggerEvents() Handles pdf.TriggerEvents
        On Error Resume Next
        RaiseEvent TriggerEvents()
        Err.Clear()
    End Sub
End Class
