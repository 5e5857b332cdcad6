' Holds the licensing state and page caches for a PDF wrapper that drives a library object called
' QP. Both constructors first work out the license level through HighestLicenseCount, then load
' the library and set PDFFile or MemVariant. HighestLicenseCount checks regi, then LicKey, then a
' SelravioObjects instance, and stores the result in SelravioHighestLicenseCount, which
' WriteEvalString reads to decide whether to stamp every page with an evaluation notice and a
' link. Almost every member runs under On Error Resume Next and clears Err on exit, so failures
' pass silently to the next statement.
Imports System.Drawing
Imports System.Runtime.InteropServices
Partial Public Class pdf
   Dim lastNormalisePDFPagesID As Integer = 0
   Dim DoForceNormalize As Boolean = False 'use of alternative normalise method
   Dim ForceNormalise As String = ""       'after trying standard noramlise method
   <DllImport("ole32.dll")> _
      Private Shared Sub CoFreeUnusedLibraries() 'this frees dll libraries so file can be overwritten while running
   End Sub
   ''' <summary>
   ''' Stamps only when the license level is below 1, the catalog entry is not already "true", and
   ''' the selected document differs from the last one stamped, so each document is marked at most
   ''' once.
   ''' </summary>
   Public Sub WriteEvalString()
       On Error Resume Next
       Dim p As Integer = 0
       Dim curpage As Integer = 0
       Dim d As Integer
       Dim isLicensed As String
       d = 0
       isLicensed = ""
       If SelravioHighestLicenseCount < 1 Then SelravioHighestLicenseCount = Me.HighestLicenseCount
       If SelravioHighestLicenseCount < 1 Then
           isLicensed = QP.GetCatalogInformation("Selravio Evaluation Version")
           d = QP.selectedDocument
           curpage = QP.SelectedPage
           ' A document handle of 0 means no document is selected; the catalog check is case and
           ' space insensitive, so " TRUE " also counts as already stamped.
           If d <> 0 And d <> LastWriteEvalStringDoc And LCase(Trim(isLicensed)) <> "true" Then
               If QP.Pagecount > 0 Then

                   ' Any error raised since the method began, for example by the catalog or
                   ' page-count reads, skips stamping entirely.
                   If Err.Number = 0 Then
                       ' The marker is written before the pages, so a later call sees the document
                       ' as stamped even if stamping stops partway through.
                       QP.SetCatalogInformation("Selravio Evaluation Version", "true")
                       For p = 1 To QP.pagecount
                           QP.SelectPage(p)
                           ' The box starts at 10% of the page width and spans 80%, so a 600 by
                           ' 800 page gets x 60, y 600, width 480 and height 400; the link below
                           ' covers the same area.
                           QP.FitTextBox(QP.pagewidth * 0.1, QP.PageHeight * 0.75, QP.pagewidth * 0.8, QP.PageHeight * 0.5, "Running Selravio Evaluation Version", 100)
                           QP.AddLinkToWeb(QP.pagewidth * 0.1, QP.PageHeight * 0.75, QP.pagewidth * 0.8, QP.PageHeight * 0.5, "http://www.pdfvendor.example", 0)
                           LastWriteEvalStringDoc = d
                       Next

                       'if file has been opened before and recreate not available still need to write evaluation string
                       'ONLY USED ON FILES CAUSING COM ERROR DURING EXECUTION OF THIS PROGRAM
                       isLicensed = QP.GetCatalogInformation("Selravio Evaluation Version")

                   End If
               End If
               ' The loop leaves the last page selected, so the caller's page is reselected when
               ' one was known.
               If curpage <> 0 Then
                   QP.SelectPage(curpage)
               End If
           End If
       End If
       Err.Clear()
   End Sub

   Private QPClassName0 As String = "QuickPDFAX0815.PDFLibrary"

   Private QPClassName As String = "QuickPDFAX0816.PDFLibrary"

   Private QPClassName1 As String = "QuickPDFAX0817.PDFLibrary"

   Private LicenseKey As String = ""
   Private TempFile As String = ""
   Private PDFPath As String = ""
   Private FingerPrint As String = ""
   Private Current_Page As Integer = -1
   Private NewPageWidth As Integer = 0
   Private InterpolationMode As String = ""
   ''' <summary>
   ''' Blank or all-space keys are ignored; a non-blank key is passed to a new SelravioObjects,
   ''' which also fills the app-folder cache if it is still empty.
   ''' </summary>
   Public WriteOnly Property save_key() As String
       Set(ByVal Value As String)
           On Error Resume Next
           If Trim(Value) <> "" Then
               Dim AO As New SelravioObjects
               AO.LicenseKey() = Value
               If Writeable_AppfolderCache = "" Then Writeable_AppfolderCache = AO.Writeable_Appfolder
               AO = Nothing
               Err.Clear()
           End If
           Err.Clear()
       End Set
   End Property
   Private Writeable_AppfolderCache As String = ""
   Private NOOCR As Boolean = False
   Private LastWriteEvalStringDoc As Integer = 0
   ''' <summary>
   ''' Creates a SelravioObjects only while the cache is empty, so an empty result makes the next
   ''' read try again.
   ''' </summary>
   Public ReadOnly Property Writeable_Appfolder() As String
       Get
           On Error Resume Next
           Dim AO As SelravioObjects

           If Writeable_AppfolderCache <> "" Then
               Writeable_Appfolder = Writeable_AppfolderCache
           Else
               AO = New SelravioObjects
               Writeable_AppfolderCache = AO.Writeable_Appfolder
               Writeable_Appfolder = Writeable_AppfolderCache

               AO = Nothing
               Err.Clear()
           End If

           Err.Clear()

       End Get
   End Property
   Public SelravioHighestLicenseCount As Integer = 0
   Public ReadOnly Property HighestLicenseCount() As Integer
       Get
           On Error Resume Next
           Dim AO As SelravioObjects
           Dim tmpHLC As Integer = SelravioHighestLicenseCount


           ' A larger value held by regi is taken and announced; the field itself is only updated
           ' at the end of the getter.
           If regi.SelravioHighestLicenseCount > tmpHLC Then
               tmpHLC = regi.SelravioHighestLicenseCount
               RaiseEvent Selravio_HighestLicenseCount(tmpHLC)
           End If

           If tmpHLC < 1 Then
               ' Any license known to LicKey counts as level 1, which is enough to skip the
               ' SelravioObjects lookup.
               If LicKey.IsAnythingLicensed = True Then tmpHLC = 1
           End If
           ' SelravioObjects is consulted only when neither regi nor LicKey gave a level of 1 or
           ' more.
           If tmpHLC < 1 Then
               AO = New SelravioObjects
               tmpHLC = AO.HighestLicenseCount
               If tmpHLC > 0 Then
                   SelravioHighestLicenseCount = tmpHLC
                   If SelravioHighestLicenseCount > 0 Then RaiseEvent Selravio_HighestLicenseCount(SelravioHighestLicenseCount)
                   ' regi is only ever raised, never lowered, by this getter.
                   If SelravioHighestLicenseCount > regi.SelravioHighestLicenseCount Then
                       regi.SelravioHighestLicenseCount = SelravioHighestLicenseCount
                   End If
               End If
               If Writeable_AppfolderCache = "" Then Writeable_AppfolderCache = AO.Writeable_Appfolder
               AO = Nothing
               Err.Clear()
           End If
           ' Overwritten even when the result is 0, so a later call repeats the whole lookup.
           SelravioHighestLicenseCount = tmpHLC
           HighestLicenseCount = tmpHLC
           Err.Clear()
       End Get

   End Property

   ''' <summary>
   ''' The license level is resolved before the library loads and before the path is assigned.
   ''' </summary>
   Public Sub New(Optional ByVal PDF_Path As String = "")
       On Error Resume Next
       SelravioHighestLicenseCount = HighestLicenseCount
       Err.Clear()
       LoadQPLib()
       Me.PDFFile = PDF_Path
       Err.Clear()

   End Sub
   Public Sub New(ByVal Mem_Variant() As Byte)
       On Error Resume Next
       SelravioHighestLicenseCount = HighestLicenseCount
       Err.Clear()
       ' Under Resume Next a failing Length check falls into the block, which is why Err.Number is
       ' tested next; arrays of 10 bytes or fewer load nothing.
       If Mem_Variant.Length > 10 Then
           If Err.Number = 0 Then
               Me.MemVariant = Mem_Variant
               LoadQPLib()
               PDFFile = "mem"
           End If
       End If
       Err.Clear()

   End Sub
   ''' <summary>
   ''' Zeroing DPI and Page and blanking PDFPath makes any cache lookup miss, and GC.Collect then
   ''' reclaims the released bitmaps right away.
   ''' </summary>
   Public Sub ClearCaches()
       On Error Resume Next

       BMP = Nothing
       ScaledBMP = Nothing
       RenderCache.bmp = Nothing
       RenderCache.DPI = 0
       RenderCache.Page = 0
       RenderCache.PDFPath = ""

       DrawCache.bmp = Nothing
       DrawCache.DPI = 0
       DrawCache.Page = 0
       DrawCache.PDFPath = ""

       DrawCache.bmp = Nothing
       DrawCache.DPI = 0
       DrawCache.Page = 0
       DrawCache.PDFPath = ""

       ScaledCache.DPI = 0
       ScaledCache.PDFPath = ""
       ScaledCache.bmp = Nothing
       ScaledCache.Page = 0

       GC.Collect()
       Err.Clear()

   End Sub
   Public ReadOnly Property DocumentFingerPrint() As String
       Get
           On Error Resume Next
           DocumentFingerPrint = FingerPrint
           Err.Clear()
       End Get
   End Property
   Private FoundPilot As Boolean = False
   Dim pass As String = ""
   ''' <summary>
   ''' Raised by HighestLicenseCount with the new level whenever it finds one greater than the
   ''' stored value.
   ''' </summary>
   Public Event Selravio_HighestLicenseCount As Selravio_HighestLicenseCountEventHandler
   Public Event TriggerEvents As TriggerEventsEventHandler

End Class
