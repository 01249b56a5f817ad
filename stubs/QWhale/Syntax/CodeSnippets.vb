' Stand-in for the editor component: code snippets read from an XML file.
Namespace QWhale.Syntax

    Public Class CodeSnippet
        Public Property Title As String = ""
        Public Property Code As String = ""
    End Class

    ''' <summary>
    ''' Reads &lt;CodeSnippets&gt;&lt;CodeSnippet&gt;&lt;Title/&gt;&lt;Code/&gt;&lt;/CodeSnippet&gt;…&lt;/CodeSnippets&gt;.
    ''' Loading replaces the previous items; snippets without a title are skipped.
    ''' </summary>
    Public Class CodeSnippetCollection
        Public ReadOnly Property Items As New List(Of CodeSnippet)

        Public Sub LoadFile(ByVal path As String)
            Dim doc As New System.Xml.XmlDocument()
            doc.Load(path)
            Items.Clear()
            For Each node As System.Xml.XmlNode In doc.SelectNodes("//CodeSnippet")
                Dim title As System.Xml.XmlNode = node.SelectSingleNode("Title")
                Dim code As System.Xml.XmlNode = node.SelectSingleNode("Code")
                If title Is Nothing OrElse title.InnerText.Trim() = "" Then Continue For
                Dim snippet As New CodeSnippet()
                snippet.Title = title.InnerText.Trim()
                If code IsNot Nothing Then snippet.Code = code.InnerText.Trim(ControlChars.Cr, ControlChars.Lf)
                Items.Add(snippet)
            Next
        End Sub
    End Class

End Namespace
