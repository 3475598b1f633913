' Loads an XML file once into a read-only XPath document and returns the inner XML of the first
' element with a given name and id attribute, or an empty string when none matches. The id is
' quoted by ToXPathLiteral so that quote characters inside it cannot break the expression.
Imports System.Xml

Namespace IO
Public Class XmlReader
    Implements IDisposable

    Private _xmlNavi As Xml.XPath.XPathNavigator

    Public Sub New(fpath As String)
        Dim doc As New Xml.XPath.XPathDocument(fpath)
        _xmlNavi = doc.CreateNavigator
    End Sub

    Public Function GetNodeValue(node As String, id As String) As String
        Dim xIt As XPath.XPathNodeIterator = _xmlNavi.Evaluate("//" & node & "[@id=" & ToXPathLiteral(id) & "]")
        If Not xIt.MoveNext Then
            Return ""
        End If
        Return xIt.Current.InnerXml
    End Function

    Private Shared Function ToXPathLiteral(value As String) As String
        If value Is Nothing Then
            Return "''"
        End If
        If Not value.Contains("'") Then
            Return "'" & value & "'"
        End If
        If Not value.Contains("""") Then
            Return """" & value & """"
        End If
        ' Quotes of both kinds need concat. For example, a'b"c becomes concat('a',"'",'b"c').
        Return "concat('" & value.Replace("'", "',""'"",'") & "')"
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _xmlNavi = Nothing
    End Sub
End Class
End Namespace
