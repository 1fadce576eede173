' Records a macro script from what the user does in the embedded browser. Navigating from the
' address box adds a BrowserOpen command. Each finished page load hooks the new document, so
' clicks on that page become BrowserSubmit, BrowserClick or click= JSON commands. Every command is
' appended to txtSrc, and the whole text is copied to ReturnValue when the form closes. Clicks are
' recorded only once a page has fully loaded.
Option Explicit On
Imports mcx5
Public Class frmWebBrowser
    ''' <summary>
    ''' Set only while the form is closing, so callers should read it after the form has closed.
    ''' </summary>
    Public ReturnValue As String
    ''' <summary>
    ''' WithEvents ties IEDoc_Click to whichever document is assigned here, and each completed load
    ''' replaces it, so only clicks on the current page are recorded.
    ''' </summary>
    Private WithEvents IEDoc As HtmlDocument

    Private Sub frmWebBrowser_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        W1.Navigate(TextBox1.Text)
        ' Chr(34) is a double quote, so entering abc records BrowserOpen("abc").
        AddCommand("BrowserOpen(" + Chr(34) + TextBox1.Text + Chr(34) + ")")
    End Sub

    Private Sub IEDoc_Click(ByVal sender As Object, ByVal e As HtmlElementEventArgs) _
  Handles IEDoc.Click
        Dim thisform As HtmlElement
        Dim theid As String
        Dim S1 As Hashtable

        Dim cmd As String = ""

        Dim oel As HtmlElement

        ' The sender is the document rather than the clicked element, so the element is looked up
        ' from the mouse position.
        oel = DirectCast(sender, HtmlDocument). _
            GetElementFromPoint(e.ClientMousePosition)

        If oel.TagName = "INPUT" Then
            ' Das darüberliegende Formular wird herausgesucht
            thisform = GetForm(oel)
            ' A submit input records BrowserSubmit() with no target element.
            If oel.GetAttribute("type") = "submit" Then
                AddCommand("BrowserSubmit()")
            End If

            If oel.GetAttribute("type") = "button" Then
                ' A button input shows its value attribute as its caption; it has no inner text.
                cmd = "BrowserClick(" + Chr(34) + oel.GetAttribute("value") + Chr(34) + "," + Chr(34) + oel.TagName + Chr(34) + ")"
                AddCommand(cmd)
            End If

        Else
            ' Clicks on the page background are dropped and record nothing.
            If oel.TagName = "BODY" Then
                Exit Sub
            End If

            theid = oel.GetAttribute("id")
            ' A non-empty id is preferred as the locator, so an element with id ok records
            ' BrowserClick("ok").
            If theid <> "" Then
                cmd = "BrowserClick(" + Chr(34) + theid + Chr(34) + ")"
            Else
                ' Without an id, a JSON locator is built, and name and innertext are added only
                ' when non-empty; a link reading Next gives click= with tagname A and innertext
                ' Next.
                S1 = New Hashtable
                S1.Add("tagname", oel.TagName)
                If oel.Name <> "" Then S1.Add("name", oel.Name)
                If oel.InnerText <> "" Then S1.Add("innertext", oel.InnerText)
                cmd = "click=" + Newtonsoft.Json.JsonConvert.SerializeObject(S1)
            End If

            AddCommand(cmd)
        End If

    End Sub
    ''' <summary>
    ''' Walks up the Parent chain recursively until a form is found. Above the top element Parent
    ''' gives Nothing, reading TagName then throws, and the Catch returns Nothing.
    ''' </summary>
    Private Function GetForm(ByVal CurrentHtmlElement As HtmlElement) As HtmlElement
        Try
            ' ToLower lets both FORM and form match.
            If CurrentHtmlElement.TagName.ToLower = "form" Then
                Return CurrentHtmlElement
            End If
            Return GetForm(CurrentHtmlElement.Parent)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Sub GetFormData(ByVal H As HtmlElement)
        ' Dieser Code dient nur dem Einlesen der Daten

        Dim S As String
        Dim V As String = ""

        ' Index des Form im Dokument
        Dim Index As Integer = 0

        ' Reads the first form of the document (Index 0), whichever element H is.
        S = H.Document.Forms(Index).GetAttribute("action")

        ' Suchen aller Eingabefelder im Formular

        For Each IE As Object In H.Document.Forms(Index).DomElement

            If IE.tagName = "INPUT" Then
                ' Members are late-bound at run time; an input named user holding bob yields
                ' set=user=bob.
                V = V + "set=" + IE.name + "=" + IE.value + vbCrLf
            End If
        Next IE
    End Sub
    Public Sub AddCommand(ByVal cmd As String)
        ' Each command becomes one line, so the text lists commands in the order they were
        ' recorded.
        txtSrc.Text = txtSrc.Text + cmd + vbCrLf
    End Sub

    Private Sub W1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles W1.DocumentCompleted

        ' The handler can run more than once per navigation, so the document is hooked only when
        ' the whole browser reports Complete.
        If W1.ReadyState = WebBrowserReadyState.Complete Then

            IEDoc = W1.Document

            ' Shows the URL actually loaded, which can differ from what was typed after link
            ' clicks.
            TextBox1.Text = W1.Url.ToString

        End If

    End Sub

    Private Sub frmWebBrowser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ReturnValue = txtSrc.Text
    End Sub

    Private Sub W1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles W1.Navigating

    End Sub

End Class
