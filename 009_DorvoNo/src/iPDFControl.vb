' The interface of PDFControl: what a host sees of the control.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
''' <summary>
''' Every implementing class must supply each member below. Adding or changing a signature here
''' breaks each implementer and every host compiled against the interface. A host holding only an
''' iPDFControl reference reaches the control through these members alone.
''' </summary>
Public Interface iPDFControl
    ReadOnly Property CurrentFile() As String
    ''' <summary>
    ''' Write-only, like PageMenuPos and UseMenuPosition: a host can set the value but cannot read
    ''' it back through this interface.
    ''' </summary>
    WriteOnly Property save_key() As String
    ''' <summary>
    ''' Visual Basic compiles optional default values into each calling assembly. Changing a default
    ''' here therefore reaches a host only after that host is recompiled.
    ''' </summary>
    Sub Resize_Panel(Optional ByVal ShowXScroll As Boolean = True, Optional ByVal ShowYScroll As Boolean = True)
    Property MemVariant() As Byte()
    Property PDFFile() As String
    ReadOnly Property Pages() As Integer
    ''' <summary>
    ''' A write-only property with a parameter is set with assignment syntax, e.g.
    ''' control.Draw_PDF("a.pdf") = 3; the file name defaults to an empty string.
    ''' </summary>
    WriteOnly Property Draw_PDF(Optional ByVal FileName As String = "") As Integer
    Sub DrawPDF(Optional ByVal PageNumber As Integer = 1, Optional ByVal FileName As String = "", Optional ByVal ForcePDFReload As Boolean = False, Optional ByVal PDFBytes As Byte() = Nothing)
    ''' <summary>
    ''' Overloads are chosen by their arguments. PDFImage(600) or PDFImage(600, 2) resolves to this
    ''' Bitmap form, while adding an ImageFormat, as in PDFImage(600, ImageFormat.Png), selects the
    ''' form below that returns Image.
    ''' </summary>
    ReadOnly Property PDFImage(ByVal width As Long, Optional ByVal PageNumber As Long = 1) As Bitmap
    ReadOnly Property PDFImage(ByVal width As Long, ByVal ImageFormat As ImageFormat, Optional ByVal PageNumber As Long = 1) As Image
    Function SaveTo(ByVal NewFileName As String, Optional ByVal Overwrite As Boolean = False, Optional ByVal DoEncryptIfPossibe As Boolean = True) As Boolean
    Function PrintPDFDocument(ByVal TheDoc As PrintDocument, Optional ByVal PDFDocumentPath As String = "") As Boolean
    Sub ReloadPDFObject()
    ''' <summary>
    ''' Declared without As clauses, so both the result and Filename are typed Object; this
    ''' declaration compiles only with Option Strict Off.
    ''' </summary>
    ReadOnly Property GetCurrentPDFObject(Optional ByVal Filename = "")
    Function SplitByRegex(ByVal RegExPattern As String, Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "") As Boolean
    Function SplitDeletePageList(ByVal Pagelist As String, Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal doDelete As Boolean = False) As Boolean
    Function SplitPagesByBookmark(Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal BookmarkLevel As Integer = 0) As Boolean
    Function SplitPages(Optional ByVal BasePath As String = "", Optional ByVal BaseFileName As String = "", Optional ByVal EveryXPages As Integer = 1, Optional ByVal StartPage As Integer = 1, Optional ByVal EndPage As Integer = -1) As Boolean
    Function ExtractCurrentPage(ByVal FileName As String, Optional ByVal Page As Integer = -1) As Boolean
    Function SaveCurrentPageAsImage(ByVal FileName As String, Optional ByVal Page As Integer = -1, Optional ByVal DPI As Integer = 300) As Boolean
    Function DeletePage(Optional ByVal Page As Integer = -1) As Boolean
    Property PDFVariant() As Byte()
    Sub CopyImage2Clipboard(Optional ByVal Page As Integer = -1, Optional ByVal WidthInPixel As Integer = 600)
    Function InsertDocument(ByVal NewDocumentPath As String, Optional ByVal AfterPage As Integer = -1) As Boolean
    Function MovePageTo(ByVal TargetPage As Integer, Optional ByVal SourcePage As Integer = -1) As Object
    Sub ClearCaches()
    ReadOnly Property PageContent(Optional ByVal PageContentNo As Integer = -1) As String
    Sub CopyRegionAsText2Clipboard(Optional ByVal CopyPageNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0)
    ReadOnly Property PanelWidth() As Double
    ReadOnly Property PanelHeight() As Double
    ''' <summary>
    ''' All four coordinates are ByRef, so an implementation hands its adjusted values back through
    ''' the caller's own variables.
    ''' </summary>
    Sub ScaleSize(ByVal PageNumber As Integer, ByRef Left As Double, ByRef Top As Double, ByRef Width As Double, ByRef Height As Double)
    Function Addimage(ByVal ImagePath As String, ByVal PageNumber As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, Optional ByVal Scaled As Boolean = False) As Boolean
    Sub CopyPageAsText2Clipboard(Optional ByVal CopyPageNo As Integer = -1)
    Sub resetVscrollbar()
    Function EmbedFile(ByVal FilePath As String, Optional ByVal UsePage As Integer = -1) As Boolean
    ReadOnly Property DocumentFingerPrint() As String
    WriteOnly Property PageMenuPos() As Point
    WriteOnly Property UseMenuPosition() As Boolean
    ReadOnly Property PageText(Optional ByVal CopyPageNo As Integer = -1, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0) As String
    Sub SpeakPage(Optional ByVal CopyPageNo As Integer = -1)
    ReadOnly Property BookMarkCount() As Integer
    Sub ClearSelectionBox()
    Property PDFPass() As String
    ''' <summary>
    ''' The created box comes back through the ByRef New_Box argument, while the Boolean reports the
    ''' outcome.
    ''' </summary>
    Function AddRichTextBox(ByVal PageNumber As Integer, ByVal BoxSize As Size, ByVal BoxLocation As Point, ByRef New_Box As System.Windows.Forms.RichTextBox) As Boolean
    Function RenderRTF2PDF(ByRef rtfBox As System.Windows.Forms.RichTextBox, ByRef PDFVariant As Byte(), Optional ByVal DPI As Integer = 72, Optional ByVal zoom As Single = 1.0) As Boolean
    Sub InsertPage(Optional ByVal PageNumber As Integer = 0)
    Function Rotate(Optional ByVal DoRight As Boolean = True, Optional ByVal PageNumber As Integer = -1) As Boolean
    ReadOnly Property WorkingObject() As Object
    Function SignDocument(ByVal Document2Sign As String, ByVal TargetDocument As String, Optional ByVal SignPage As Long = 1L, Optional ByVal SignInvisible As Boolean = False, Optional ByVal SLeft As Integer = 0, Optional ByVal SigTop As Integer = 0, Optional ByVal SWidth As Integer = 0, Optional ByVal SHeight As Integer = 0) As Boolean
End Interface
