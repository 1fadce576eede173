' Stand-in for the maker's macro runtime mcx5 (not to be had): only the members that PelroRix and
' macroxeditor call. The macro functions that generated code calls (ClickL, Wait, ...) are not here.
Imports System.Collections
Imports System.Diagnostics
Imports System.Resources

Namespace mcx5
    Public Class MCX5
        Private Language As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Handle to title of the open top-level windows, as the last GetWindowList read it.</summary>
        Public Shared WindowList As New Hashtable

        ''' <summary>Reads the string resource "lng_" &amp; lng: one key=text entry a line.</summary>
        Public Sub LoadLanguage(ByVal rm As ResourceManager, ByVal lng As String)
            Language.Clear()
            Dim table As String = rm.GetString("lng_" & lng)
            If table Is Nothing Then Exit Sub
            For Each ln As String In table.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim p As Integer = ln.IndexOf("="c)
                If p > 0 Then Language(ln.Substring(0, p).Trim) = ln.Substring(p + 1)
            Next
        End Sub

        ''' <summary>The entry's text with {0} replaced by arg; the key itself when there is no entry.</summary>
        Public Function Translate(ByVal key As String, ByVal arg As String) As String
            If Not Language.ContainsKey(key) Then Return key
            Return Language(key).Replace("{0}", arg)
        End Function

        ''' <summary>Sets the Text of the controls and menu items whose Name has an entry.</summary>
        Public Sub Translate(ByVal ctl As Control)
            If Language.ContainsKey(ctl.Name) Then ctl.Text = Language(ctl.Name)
            If TypeOf ctl Is ToolStrip Then TranslateItems(DirectCast(ctl, ToolStrip).Items)
            For Each c As Control In ctl.Controls
                Translate(c)
            Next
        End Sub

        Private Sub TranslateItems(ByVal items As ToolStripItemCollection)
            For Each it As ToolStripItem In items
                If Language.ContainsKey(it.Name) Then it.Text = Language(it.Name)
                If TypeOf it Is ToolStripDropDownItem Then TranslateItems(DirectCast(it, ToolStripDropDownItem).DropDownItems)
            Next
        End Sub

        ''' <summary>
        ''' Starts a program, document or URL; waits for it when WaitForExit is set. What shell
        ''' execute cannot start (Mono finds no program for a URL) goes to the system's opener, xdg-open.
        ''' </summary>
        Public Shared Function Run(ByVal File As String, Optional ByVal Parameter As String = "", Optional ByVal WorkingDirectory As String = "", Optional ByVal Verb As String = "", Optional ByVal WaitForExit As Boolean = False) As Boolean
            Dim si As New ProcessStartInfo(File, Parameter)
            si.UseShellExecute = True
            si.WorkingDirectory = WorkingDirectory
            si.Verb = Verb
            Try
                Return Start(si, WaitForExit)
            Catch ex As Exception
                Try
                    Return Start(New ProcessStartInfo("xdg-open", """" & File & """") With {.UseShellExecute = False, .WorkingDirectory = WorkingDirectory}, WaitForExit)
                Catch ex2 As Exception
                    Return False
                End Try
            End Try
        End Function

        Private Shared Function Start(ByVal si As ProcessStartInfo, ByVal WaitForExit As Boolean) As Boolean
            Dim p As Process = Process.Start(si)
            If WaitForExit AndAlso p IsNot Nothing Then p.WaitForExit()
            Return True
        End Function

        ''' <summary>
        ''' Handle to title of the open top-level windows whose title holds filter. The desktop's own
        ''' window list is Windows'; here it is the program's own forms.
        ''' </summary>
        Public Shared Function GetWindowList(ByVal filter As String) As Hashtable
            Dim list As New Hashtable
            For Each f As Form In Application.OpenForms
                If f.TopLevel AndAlso f.Visible AndAlso f.Text <> "" AndAlso f.Text.Contains(filter) Then list(f.Handle) = f.Text
            Next
            WindowList = list
            Return list
        End Function

        ''' <summary>The active window's title, or "" when none of the program's windows is active.</summary>
        Public Shared ReadOnly Property ActiveWindow As String
            Get
                If Form.ActiveForm Is Nothing Then Return ""
                Return Form.ActiveForm.Text
            End Get
        End Property
    End Class
End Namespace
