' Stand-in for the outside library Microsoft.VisualBasic.Compatibility (VB6 compatibility assembly,
' absent under Mono): only Support.GetPath, the one member the program uses.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>The folder of the running program, without a trailing separator (VB6 App.Path).</summary>
        Public Function GetPath() As String
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
            If asm Is Nothing Then asm = System.Reflection.Assembly.GetExecutingAssembly()
            Dim folder As String = System.IO.Path.GetDirectoryName(asm.Location)
            If folder.Length > 1 Then folder = folder.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
            Return folder
        End Function

    End Module

End Namespace
