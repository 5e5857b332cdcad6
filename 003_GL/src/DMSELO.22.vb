' Declares plain data classes and one structure used as request and response bodies for calls to
' an external document API: login credentials, file listings, stored-document results, status
' queries, invoice metadata updates, payment-advice links and booking confirmations. The types
' carry no behaviour beyond one reset routine. Several requests nest an objId with separate
' indexfields and mapfields objects. If these are serialized by property name, each name and its
' casing becomes a payload key, so renaming a property changes what is sent or read.
Partial Public Module DMSELO
#Region "Json Classes"

    ''' <summary>
    ''' Request that updates one object's metadata: objId selects the object, indexfields carries
    ''' the single status value, and mapfields is nested alongside it.
    ''' </summary>
    Public Class jsonsetMetada_BUCHUNG_IN_ZAVO
        Public Property objId As String
        Public Property indexfields As jsonsetMetada_BUCHUNG_IN_ZAVO_Indexfield
        Public Property mapfields As jsonsetMetada_BUCHUNG_IN_ZAVO_Mapfield
    End Class
    Public Class jsonsetMetada_BUCHUNG_IN_ZAVO_Indexfield
        Public Property TELLERIO_FRSTATUS As String
    End Class
    Public Class jsonsetMetada_BUCHUNG_IN_ZAVO_Mapfield
    End Class

    Public Class jsonELOAPI_GetStatus
        Public Property objId As String
    End Class
    ''' <summary>
    ''' As a value type it is copied on each assignment, and its default String field is Nothing
    ''' rather than empty. Init sets FIRMA and KTO to 0 and KTOA to "", so call it before reading
    ''' KTOA as text.
    ''' </summary>
    Public Structure structELOAPI_SetInvoicePaid
        Public FIRMA As Integer
        Public KTOA As String
        Public KTO As Long

        Public Sub Init()
            FIRMA = 0
            KTOA = ""
            KTO = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Invoice update request with the same objId, indexfields and mapfields layout as the status
    ''' update above.
    ''' </summary>
    Public Class jsonsetMetada_Update_TELLERIO_INVOICE
        Public Property objId As String
        Public Property indexfields As jsonsetMetada_Update_TELLERIO_INVOICE_Indexfield
        Public Property mapfields As jsonsetMetada_Update_TELLERIO_INVOICE_Mapfield
    End Class
    ''' <summary>
    ''' Amounts, dates and tax are all typed String, so callers must format numbers and dates before
    ''' assigning them.
    ''' </summary>
    Public Class jsonsetMetada_Update_TELLERIO_INVOICE_Indexfield
        Public Property TELLERIO_BELEGART As String
        Public Property TELLERIO_BUMO As String
        Public Property TELLERIO_BELEGKR As String
        Public Property TELLERIO_RECHNO As String
        Public Property TELLERIO_RECHDAT As String
        Public Property TELLERIO_STMO As String
        Public Property TELLERIO_MATURITYDATE As String
        Public Property TELLERIO_MONEYBRUT As String
        Public Property TELLERIO_MONEYNET As String
        Public Property TELLERIO_TAX As String
        Public Property TELLERIO_DUEDATE As String

    End Class
    ''' <summary>
    ''' Every property is a String and carries the same suffix, which must be kept exactly because
    ''' the names themselves are the field keys.
    ''' </summary>
    Public Class jsonsetMetada_Update_TELLERIO_INVOICE_Mapfield

        Public Property BELA_XYNRYX As String

        Public Property SKTO_XYNRYX As String

        Public Property SKTODESC_XYNRYX As String

        Public Property KONTOART_XYNRYX As String


        Public Property KZ_KOREXYNRYX As String


        Public Property COSTUNIT_XYNRYX As String


        Public Property KST_XYNRYX As String


        Public Property KSTDESC_XYNRYX As String


        Public Property BETRAG_XYNRYX As String


        Public Property MENGE_XYNRYX As String

        Public Property EINHEIT_XYNRYX As String


        Public Property STSCH_XYNRYX As String

        Public Property TELLERIO_TAXPERCENT_XYNRYX As String


        Public Property TEXT_XYNRYX As String

    End Class

#End Region

    Public Class jsonELOAPI_LOGIN
        Public Property username As String
        Public Property password As String
        Public Property lang As String
    End Class
    ''' <summary>
    ''' Entry describing one stored item; isDir and parentId place it in a folder tree.
    ''' </summary>
    Public Class jsonELOAPI_FilesInfo
        Public Property guid As String
        Public Property id As Integer
        Public Property name As String
        Public Property type As Integer
        Public Property isDir As Boolean
        Public Property desc As String
        Public Property lock As String
        Public Property ownerName As String
        Public Property access As String
        Public Property parentId As Integer
        ''' <summary>
        ''' The DateTime fields cannot be null, so an absent value leaves DateTime.MinValue, whereas
        ''' dateCustom is Object and accepts whatever shape arrives.
        ''' </summary>
        Public Property dateArchived As DateTime
        Public Property dateCustom As Object
        Public Property dateModified As DateTime
    End Class

    Public Class jsonELOAPI_DokumentAblegenErgebnis
        Public Property guid As String
        Public Property id As Integer
        Public Property name As String
    End Class

    ''' <summary>
    ''' InvoiceIds is one String rather than a list, so several ids must already be joined into that
    ''' single text.
    ''' </summary>
    Public Class jsonELOAPI_LinkAvise
        Public Property objId As String
        Public Property InvoiceIds As String
    End Class

    ''' <summary>
    ''' maskId and maskNameOriginal identify the form to use, and fields holds the values entered
    ''' into it.
    ''' </summary>
    Public Class jsonELOAPI_Regulierungsschreiben
        Public Property maskId As Integer
        Public Property maskNameOriginal As String
        Public Property fields As jsonELOAPI_Regulierungsschreiben_Fields
    End Class
    Public Class jsonELOAPI_Regulierungsschreiben_Fields
        Public Property TELLERIO_RECPNO As String
        Public Property TELLERIO_AVISE_VENDOR_NO As String
        Public Property TELLERIO_AVISE_VENDOR_NAME As String
    End Class

    ''' <summary>
    ''' BookingAmount and BookingDate are Strings, so the caller chooses their number and date
    ''' format.
    ''' </summary>
    Public Class jsonELOAPI_SetInvoiceBooked
        Public Property objId As String
        Public Property bookkeeper As String
        Public Property accoutingJournalNo As String
        Public Property BookingAmount As String
        Public Property BookingDate As String
    End Class

End Module
