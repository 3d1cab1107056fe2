' Stand-in for the Microsoft Script Control (MSScriptControl.ScriptControl), Windows' COM
' VBScript engine, which cannot be had here. It hands the code on to the Roslyn Visual Basic
' compiler and runs it in memory: only the members that fan3 calls.
Namespace MSScriptControl
    <ProgId("ScriptControl")>
    Public Class ScriptControl
        Private Shared ReadOnly references As MetadataReference() = {
            MetadataReference.CreateFromFile(GetType(Object).Assembly.Location),
            MetadataReference.CreateFromFile(GetType(Uri).Assembly.Location),
            MetadataReference.CreateFromFile(GetType(Microsoft.VisualBasic.Strings).Assembly.Location)}
        Private code As String = ""
        Private script As Type

        Public Property Language As String

        Public Sub Reset()
            code = ""
            script = Nothing
        End Sub

        ''' <summary>
        ''' Compiles all the code added since the last Reset into one module, whose variables keep
        ''' their values between Run calls. A syntax error throws here, as in the engine.
        ''' </summary>
        Public Sub AddCode(ByVal Code As String)
            Dim all = Me.code & Code & vbLf
            ' VBScript takes a statement after Case Else on the same line; Visual Basic wants a colon.
            Dim source = "Public Module Script" & vbLf &
                Regex.Replace(all, "^([ \t]*Case[ \t]+Else)[ \t]+(?=[^ \t\r\n:'])", "$1 : ", RegexOptions.IgnoreCase Or RegexOptions.Multiline) &
                "End Module"
            Dim options = New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary,
                globalImports:=GlobalImport.Parse("Microsoft.VisualBasic", "System"),
                optionStrict:=OptionStrict.Off, optionExplicit:=False)
            Dim compilation = VisualBasicCompilation.Create("script" & Guid.NewGuid().ToString("N"),
                {VisualBasicSyntaxTree.ParseText(source)}, references, options)
            Using image As New MemoryStream
                Dim result = compilation.Emit(image)
                If Not result.Success Then
                    Throw New ArgumentException(String.Join(vbLf, result.Diagnostics))
                End If
                script = Assembly.Load(image.ToArray()).GetType("Script")
            End Using
            Me.code = all
        End Sub

        Public Function Run(ByVal ProcedureName As String, ParamArray Parameters() As Object) As Object
            Return script.GetMethod(ProcedureName, BindingFlags.Public Or BindingFlags.Static Or BindingFlags.IgnoreCase).Invoke(Nothing, Parameters)
        End Function
    End Class
End Namespace
