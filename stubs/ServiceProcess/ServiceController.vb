' Stand-in for System.ServiceProcess: Mono has no Windows service manager on Linux, where
' ServiceController.GetServices throws. This one lists the machine's services, one per script in
' /etc/init.d, with only the members the project calls.
Imports System.IO

Namespace System.ServiceProcess
    Public Class ServiceController
        Private Const ScriptFolder As String = "/etc/init.d"

        Public ReadOnly Property ServiceName As String
        ''' <summary>The script's "# Short-Description:" text, or its name where it has none.</summary>
        Public ReadOnly Property DisplayName As String

        Private Sub New(ByVal script As String)
            ServiceName = Path.GetFileName(script)
            Dim description As String = File.ReadLines(script).FirstOrDefault(Function(l) l.StartsWith("# Short-Description:"))
            DisplayName = If(description Is Nothing, ServiceName, description.Substring("# Short-Description:".Length).Trim())
        End Sub

        Public Shared Function GetServices() As ServiceController()
            If Not Directory.Exists(ScriptFolder) Then Return New ServiceController() {}
            Return Directory.GetFiles(ScriptFolder).Select(Function(f) New ServiceController(f)).ToArray()
        End Function
    End Class
End Namespace
