Imports System.Drawing
Public Class Cls_ibs_global
    ''' <summary>
    ''' Counts every instance created in this process. It is never decremented or reset here, so it
    ''' only grows.
    ''' </summary>
    Public Shared gl_zaehler As Integer = 0

    Public Sub New()
        gl_zaehler = gl_zaehler + 1

    End Sub
    ''' <summary>
    ''' Reads the counter without creating an instance, so it returns 0 until the first New has run.
    ''' </summary>
    Public Shared Function getnumber() As Integer


        Return gl_zaehler
    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'OZ  FUNKTIONEN METHODEN UND VARIABLE Nach Änderungen immer aufdatieren
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    '3 Stellen
    Public Shared gl_ozstruktur As String

    '-------
    '##,###.00  Maske
    '0.00  Float
    '00  nur Ziefern keine Nachkommentstellen
    '##,###.000  nut displayformat in 3 Ks
    '##,##0.000 formatieren deutsch
    Public Shared gl_ozmaske As String
    Public Shared gl_ozformat As String     'nur für dotNet Formatierung 0.00 2 Nks und links immer 0 
    Public Shared gl_OZNR As Integer               ' Zeilenzähler variable oZX()


    Public Shared gl_OZCURSORNR As Integer

    '---------------DRUCKERSTEUERUNG------------------------------
    'DRUCKERSTEUERUNG
    Public Shared gl_OZDRUCK_ As String             'Druckername als String 
    Public Shared gl_OZS15 As String               ' Sonderdruck A3 so wie untenstefend  OZS15 = Chr(27) + "&l" + Chr(51) + "O" 'Chr(27) + "&l" + Chr(26) + "A"  A3 oder  Chr(27) + "&l" + Chr(51) + "O"  'A3
    Public Shared gl_OZPOSIND As String            ' Mustervergleich der entsteht am Anfang mit 6 Punkte dann immer mehr Punkte für Positionsunterschied so !......
    Public Shared gl_OZDB As String ' Test der Parameter Datenbankabfrage 
    Public Shared gl_OZGAEB As String          'Printsteuerung zum eingeben vom Frontende für GAEB als 1 weil Quelle GAEB anderer Signatur 

    '--------------------------------------------------------------

    Public Shared gl_OZDRUCKERSETZEN As Char
    Public Shared gl_OZPANELINI_ As Boolean

    ''' <summary>
    ''' Wraps the public field gl_OZDRUCK_, so writing either the field or this property changes the
    ''' same printer name.
    ''' </summary>
    Public Shared Property gl_OZDRUCK() As String
        Get
            gl_OZDRUCK = gl_OZDRUCK_
        End Get
        Set(ByVal Value As String)
            gl_OZDRUCK_ = Value
        End Set
    End Property


    ''' <summary>
    ''' Same pattern as gl_OZDRUCK: this property and gl_OZPANELINI_ hold one value, which is False
    ''' until it is set.
    ''' </summary>
    Public Shared Property gl_OZPANELINI() As Boolean

        Get
            gl_OZPANELINI = gl_OZPANELINI_
        End Get

        Set(ByVal Value As Boolean)
            gl_OZPANELINI_ = Value
        End Set

    End Property


    Public Shared gl_OZDPOSI_Zeichen As Char ' Mustervergleich der entsteht am Anfang mit ! dann immer mehr ! für Positionsunterschied so !,,,,..


    Public Shared gl_OZDEBUG As Boolean = False      'MsgboxDebug Zeigen
    Public Shared gl_OZZEIGEN As Boolean = False     'Zeigen

    Public Shared gl_OZSTUFESEHEN As Boolean
    Public Shared gl_CHECKOZMASKE As Boolean


    ''' <summary>
    ''' VB gives the upper bound here, so the array holds 8 entries, indices 0 to 7.
    ''' </summary>
    Public Shared gl_OZX(7) As String


    'VB.NET
    Public Shared gl_aktives_feld_background_color As System.Drawing.Color = Color.Aqua

    Public Shared gl_grad As Char = "0"c

End Class
