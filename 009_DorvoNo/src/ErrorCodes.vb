''' <summary>
''' Results of the PDFCreatorPilot engine's calls; 0 is success.
''' </summary>
Public Enum ErrorCodes
    eeNoError = 0
End Enum
