' Stand-in for the web browser engine (Internet Explorer's, on Windows) behind WinForms' WebBrowser.
' A plain engine: it fetches a page through System.Net (so the proxy setting applies), keeps its
' source and the elements that carry an id, and raises the load events. It draws nothing and runs
' no script.

Namespace Mono.WebKit

    ''' <summary>Serves IWebBrowser.</summary>
    Public Class Engine
        Inherits DomObject

        Public ReadOnly Property Navigation As New Navigation(Me)
        Public ReadOnly Property Document As Document
        Public ReadOnly Property Initialized As Boolean = True

        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            _Document = New Document(Me, "about:blank", "")
            Return True
        End Function

        ''' <summary>Makes source the page at url, raising the events that WinForms turns into Navigating, Navigated and DocumentCompleted.</summary>
        Friend Sub ShowPage(url As String, source As String)
            Raise("LoadStarted", New LoadStartedEventArgs(url, ""))
            _Document = New Document(Me, url, source)
            Raise("LoadCommited", New LoadCommitedEventArgs(url))
            Raise("LoadFinished", New LoadFinishedEventArgs(url))
        End Sub
    End Class

    ''' <summary>Serves INavigation.</summary>
    Public Class Navigation
        Inherits DomObject

        Private ReadOnly _engine As Engine

        Friend Sub New(engine As Engine)
            _engine = engine
        End Sub

        ''' <summary>Fetches url and shows it; an empty address loads nothing.</summary>
        Public Sub Go(url As String)
            If url = "" Then Return
            Dim source As String
            Try
                Using response As WebResponse = WebRequest.Create(url).GetResponse()
                    source = ReadAll(response)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                source = ReadAll(ex.Response)
            Catch ex As WebException
                source = ex.Message
            End Try
            _engine.ShowPage(url, source)
        End Sub

        Private Shared Function ReadAll(response As WebResponse) As String
            Using reader As New StreamReader(response.GetResponseStream(), System.Text.Encoding.UTF8)
                Return reader.ReadToEnd()
            End Using
        End Function
    End Class

    ''' <summary>Serves IDocument: the page's address, its source and its elements with an id.</summary>
    Public Class Document
        Inherits DomObject

        Private ReadOnly _elements As New Dictionary(Of String, Element)
        Public ReadOnly Property Url As String
        Public ReadOnly Property DocumentElement As Element

        Friend Sub New(engine As Engine, url As String, source As String)
            Me.Url = url
            DocumentElement = New Element(engine, source, New Dictionary(Of String, String))
            For Each tag As Match In Regex.Matches(source, "<(\w+)([^>]*)>")
                Dim attributes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each attribute As Match In Regex.Matches(tag.Groups(2).Value, "(\w+)\s*=\s*""([^""]*)""")
                    attributes(attribute.Groups(1).Value) = WebUtility.HtmlDecode(attribute.Groups(2).Value)
                Next
                If attributes.ContainsKey("id") AndAlso Not _elements.ContainsKey(attributes("id")) Then
                    Dim innerStart As Integer = tag.Index + tag.Length
                    Dim innerEnd As Integer = source.IndexOf("</" & tag.Groups(1).Value, innerStart, StringComparison.OrdinalIgnoreCase)
                    Dim inner As String = If(innerEnd < 0, "", source.Substring(innerStart, innerEnd - innerStart))
                    _elements.Add(attributes("id"), New Element(engine, inner, attributes))
                End If
            Next
        End Sub

        Public Function GetElementById(id As String) As Element
            Dim found As Element = Nothing
            _elements.TryGetValue(id, found)
            Return found
        End Function
    End Class

    ''' <summary>Serves IElement: attributes, inner HTML and the handlers attached to it.</summary>
    Public Class Element
        Inherits DomObject

        Private ReadOnly _engine As Engine
        Private ReadOnly _attributes As Dictionary(Of String, String)
        Public Property InnerHTML As String

        Friend Sub New(engine As Engine, innerHtml As String, attributes As Dictionary(Of String, String))
            _engine = engine
            Me.InnerHTML = innerHtml
            _attributes = attributes
        End Sub

        Public Property InnerText As String
            Get
                Return WebUtility.HtmlDecode(Regex.Replace(InnerHTML, "<[^>]*>", ""))
            End Get
            Set(value As String)
                InnerHTML = WebUtility.HtmlEncode(value)
            End Set
        End Property

        ''' <summary>On the document element: the page's source; setting it shows the text as a new page.</summary>
        Public Property OuterHTML As String
            Get
                Return InnerHTML
            End Get
            Set(value As String)
                _engine.ShowPage("about:blank", value)
            End Set
        End Property

        Public Function GetAttribute(name As String) As String
            Dim value As String = Nothing
            _attributes.TryGetValue(name, value)
            Return If(value, "")
        End Function

        Public Sub SetAttribute(name As String, value As String)
            _attributes(name) = value
        End Sub

        ''' <summary>Calls the handlers attached under eventName, as a click on the page does for "onclick".</summary>
        Public Sub FireEvent(eventName As String)
            Raise(eventName, EventArgs.Empty)
        End Sub
    End Class

End Namespace
