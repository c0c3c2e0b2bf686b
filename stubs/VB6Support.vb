' Stand-in for the VB6 compatibility library, which is not to be had here: only the member that
' Form1 calls.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public NotInheritable Class Support

        ''' <summary>
        ''' The program's own folder, as VB6's App.Path gave it.
        ''' </summary>
        Public Shared Function GetPath() As String
            Return System.Windows.Forms.Application.StartupPath
        End Function

    End Class

End Namespace
