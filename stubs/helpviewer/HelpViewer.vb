' Stands in for the help viewer Mono's Help.ShowHelp starts through MONO_HELP_VIEWER (chmsee by
' default): prints the file it was asked to show and exits.
Module modHelpViewer
    Sub Main(ByVal args() As String)
        Console.WriteLine("help viewer: " & String.Join(" ", args))
    End Sub
End Module
