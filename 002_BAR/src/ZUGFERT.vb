''' <summary>
''' Declares a public class; this declaration defines no fields, properties or methods.
''' </summary>
Public Class ZUGFERT

End Class
