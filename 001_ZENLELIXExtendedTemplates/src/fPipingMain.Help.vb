Partial Class fPipingMain
    ''' <summary>The form's help provider (its designer component): SetHelp points it at the program's help file.</summary>
    Friend WithEvents HelpProvider1 As New System.Windows.Forms.HelpProvider
    ''' <summary>True once the help is taken from the compiled help file only.</summary>
    Friend Shared UseCHMHelpOnly As Boolean
End Class
