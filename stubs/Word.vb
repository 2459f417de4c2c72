' Stand-in for Microsoft Word, which cannot be had here: only the members that frmNome calls,
' answered from this machine.
Public Class Application
    Public Property Visible As Boolean
    Public ReadOnly Property Options As New Options

    Public ReadOnly Property PathSeparator As String
        Get
            Return IO.Path.DirectorySeparatorChar
        End Get
    End Property

    ' No Word process runs behind this class, so there is nothing to close.
    Public Sub Quit()
    End Sub
End Class

Public Class Options
    ' Word's startup folder: Microsoft/Word/STARTUP under the user's application-data folder,
    ' created when missing, as an installed Word has it.
    Public ReadOnly Property DefaultFilePath(ByVal wdFilePath As WdDefaultFilePath) As String
        Get
            Dim startupPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Word", "STARTUP")
            IO.Directory.CreateDirectory(startupPath)
            Return startupPath
        End Get
    End Property
End Class

Public Enum WdDefaultFilePath
    wdStartupPath
End Enum
