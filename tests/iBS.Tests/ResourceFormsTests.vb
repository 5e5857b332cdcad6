Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Every form and control of GL and of the GAEB import program whose designer code loads
''' resources: its designer InitializeComponent runs without a resource error.
''' </summary>
Partial Public Class ResourceFormsTests
    Implements IDisposable

    Private ReadOnly antworter As New Timer With {.Interval = 200}

    Public Sub New()
        GL.iBSVariable.InitGLDLLVar()
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
        ' A constructor's message box or modal dialog (BAR's ASKMESS) is answered, so that no dialog waits.
        AddHandler antworter.Tick,
            Sub()
                ' The last one opened is answered: ASKMESS closes only through its first button.
                Dim box = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                Dim erster = If(box Is Nothing, Nothing, box.Controls.Find("F1", True).OfType(Of Infragistics.Win.Misc.UltraButton)().FirstOrDefault())
                If erster IsNot Nothing Then
                    box.BeginInvoke(New Action(AddressOf erster.PerformClick))
                ElseIf box IsNot Nothing Then
                    box.DialogResult = DialogResult.OK
                End If
            End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        antworter.Dispose()
        ' AufrufAusDienst stays set: an error a later test meets goes to the log, not to a dialog nobody answers.
    End Sub

    ''' <summary>
    ''' Builds each class with a .resources of its own, by its constructor; where that fails for
    ''' another reason (a database, an argument), runs its designer methods on an instance that
    ''' only its base class has constructed. Returns one line per class that failed on a resource.
    ''' </summary>
    Friend Shared Function Fehler(assembly As Assembly) As List(Of String)
        Dim ergebnis As New List(Of String)
        Dim namen = assembly.GetManifestResourceNames()
        For Each t In assembly.GetTypes().Where(Function(x) GetType(Component).IsAssignableFrom(x) AndAlso Not x.IsAbstract AndAlso namen.Contains(x.FullName & ".resources"))
            Dim falsch = FalscheTypen(t)
            If falsch <> "" Then ergebnis.Add(t.FullName & ": " & falsch) : Continue For
            Dim ex = Bauen(t)
            If TypeOf ex Is MissingManifestResourceException OrElse TypeOf ex Is InvalidCastException Then
                ergebnis.Add(t.FullName & ": " & ex.Message & " " & ex.StackTrace.Split(ChrW(10)).FirstOrDefault(Function(z) z.Contains(t.Name)))
            End If
        Next
        Return ergebnis
    End Function

    ''' <summary>The keys whose placeholder is not of the type the designer casts to.</summary>
    Private Shared Function FalscheTypen(t As Type) As String
        Dim falsch As New List(Of String)
        Dim rm As New ComponentResourceManager(t)
        For Each eintrag As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True)
            Dim key = CStr(eintrag.Key)
            Dim soll As Type = If(key.EndsWith("Icon"), GetType(Icon), If(key.EndsWith("Image"), GetType(Image), If(key.EndsWith("ImageStream"), GetType(ImageListStreamer), Nothing)))
            If soll IsNot Nothing AndAlso Not soll.IsInstanceOfType(eintrag.Value) Then falsch.Add(key)
        Next
        Return String.Join(", ", falsch)
    End Function

    Private Shared Function Bauen(t As Type) As Exception
        Try
            Dim c = t.GetConstructor(Type.EmptyTypes)
            If c Is Nothing Then Throw New MissingMethodException(t.FullName)
            CType(c.Invoke(Nothing), IDisposable).Dispose()
            Return Nothing
        Catch ex As Exception
            Dim innen = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
            If TypeOf innen Is MissingManifestResourceException OrElse TypeOf innen Is InvalidCastException Then Return innen
        End Try
        Try
            Dim obj = FormatterServices.GetUninitializedObject(t)
            t.BaseType.GetConstructor(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing).Invoke(obj, Nothing)
            For Each m In t.GetMethods(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).
                    Where(Function(x) x.Name.StartsWith("InitializeComponent") AndAlso x.GetParameters().Length = 0).OrderBy(Function(x) x.Name.Length).ThenBy(Function(x) x.Name)
                m.Invoke(obj, Nothing)
            Next
            Return Nothing
        Catch ex As TargetInvocationException
            Return ex.InnerException
        End Try
    End Function

    <Theory>
    <InlineData(GetType(GL.GLADRESSEN))>
    <InlineData(GetType(zalravo.frm_jalrinex))>
    <InlineData(GetType(BAR.iBSStartSettings))>
    Public Sub Forms_load_their_resources(einer As Type)
        ' The timer ticks on the thread that starts it: the test's own.
        antworter.Start()
        Dim liste = Fehler(einer.Assembly)
        Assert.True(liste.Count = 0, String.Join(Environment.NewLine, liste))
    End Sub

End Class
