' Moves data between objects and XML files. XmlSerialize and XmlDeSerialize write or read a whole
' object graph of a given type with XmlSerializer. The SimpleXmlDocument methods treat a file as a
' store of named elements. Reads return the first element with the tag, or a default when there is
' none. Writes can create the file with an empty root, refuse duplicate tags, append a missing tag
' under the root, and then save the whole document back.
Imports System.Text
Imports System.IO

Imports System.Xml
Imports DravaLia.Exceptions

Namespace Utility

    ''' <summary>
    '''   入出力関係の共有マスターユーティリティ
    ''' </summary>
    Public Class SharedIO

#Region "  パブリックメソッド"

        ''' <summary>
        ''' 指定のオブジェクトをXMLにシリアライズする。
        ''' </summary>
        ''' <param name="fname">保存先XML名称</param>
        ''' <param name="stype">シリアル対象オブジェクト型</param>
        ''' <param name="sobj">シリアル対象オブジェクト</param>
        Public Shared Sub XmlSerialize(fname As String,
                                       stype As Type,
                                       sobj As Object)

            ' 　シリアライザ生成
            Dim xSer As New Xml.Serialization.XmlSerializer(stype)

            ' 　処理開始
            Using fs As New FileStream(fname, FileMode.Create)
                ' FileMode.Create creates the file or empties an existing one, so if Serialize
                ' throws part-way the file is left holding partial output.
                xSer.Serialize(fs, sobj)
            End Using

        End Sub

        ''' <summary>
        '''   指定のXMLフォーマットの情報を取得する
        ''' </summary>
        ''' <param name="fname">取得対象XML名称</param>
        ''' <param name="stype">逆シリアル対象オブジェクト型</param>
        ''' <returns>XMLフォーマット情報が返却されます</returns>
        Public Shared Function XmlDeSerialize(fname As String,
                                              stype As Type) As Object

            Dim retObj As Object

            ' 　シリアライザ生成
            Dim xSer As New Xml.Serialization.XmlSerializer(stype)

            ' 　処理開始
            Using fs As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.Read)
                ' Opening throws if the file is missing. FileShare.Read lets others read it at the
                ' same time. The caller must cast the returned Object to stype.
                retObj = xSer.Deserialize(fs)
            End Using

            Return retObj

        End Function

        ''' <summary>
        ''' XMLドキュメントから対象のデータを読み取ります。
        ''' </summary>
        ''' <param name="xml">XML名称</param>
        ''' <param name="tag">タグ名</param>
        ''' <param name="defValue">タグ名</param>
        ''' <returns>読み込み値が返却されます。</returns>
        Public Shared Function SimpleXmlDocumentRead(xml As String,
                                                     tag As String,
                                                     defValue As String) As String

            ' 　XMLドキュメント生成
            Dim xdoc As New XmlDocument
            ' Load throws for a missing or malformed file; defValue only covers a missing tag.
            xdoc.Load(xml)

            ' 　タグ取得
            Dim tags As XmlNodeList = xdoc.DocumentElement.GetElementsByTagName(tag)
            ' GetElementsByTagName matches at any depth below the root, and when several elements
            ' match, the first in document order is returned.
            If tags.Count = 0 Then
                Return defValue
            End If

            ' 　返却
            Return tags.Item(0).InnerText

        End Function

        ''' <summary>
        ''' XMLドキュメントから対象のデータを読み取ります。
        ''' </summary>
        ''' <param name="xml">XML名称</param>
        ''' <param name="tag">タグ名</param>
        ''' <returns>読み込み値が返却されます。</returns>
        Public Shared Function SimpleXmlDocumentRead(xml As String,
                                                     tag As String) As String

            ' 　読込実行
            Return SimpleXmlDocumentRead(xml, tag, Nothing)

        End Function

        ''' <summary>
        ''' XMLドキュメントへ対象のデータを書き込みます。
        ''' </summary>
        ''' <param name="xml">XML名称</param>
        ''' <param name="tag">タグ名</param>
        ''' <param name="isFileCreate">ファイルの自動生成要否</param>
        ''' <param name="isTagCreate">タグの自動生成要否</param>
        ''' <exception cref="BaseException"></exception>
        Public Shared Sub SimpleXmlDocumentWrite(xml As String,
                                                 tag As String,
                                                 value As String,
                                                 isFileCreate As Boolean,
                                                 isTagCreate As Boolean)

            ' 　ファイル必要時生成
            If isFileCreate = True Then
                ' Only a missing file is created, holding an XML declaration and an empty root
                ' element, saved as UTF-8. An existing file is left as it is.
                If File.Exists(xml) = False Then
                    Dim sbuf As New StringBuilder
                    sbuf.Append("<?xml version='1.0'?>").AppendLine
                    sbuf.Append("<root>").AppendLine
                    sbuf.Append("</root>")
                    Dim ndoc As New XmlDocument
                    ndoc.LoadXml(sbuf.ToString)
                    Using xtr As New XmlTextWriter(xml, Encoding.GetEncoding("utf-8"))
                        ndoc.Save(xtr)
                    End Using
                End If
            End If

            ' 　XMLドキュメント生成
            Dim xdoc As New XmlDocument
            ' With isFileCreate False, a missing file makes Load throw before any tag check.
            xdoc.Load(xml)

            ' 　XMLドキュメントからタグ群を取得
            Dim xdocEle As XmlElement = xdoc.DocumentElement
            Dim tags As XmlNodeList = xdocEle.GetElementsByTagName(tag)

            ' 　タグ群から書込対象のタグを決定
            If tags.Count >= 2 Then
                ' Writing requires exactly one match, unlike reading, which takes the first of
                ' several.
                Dim sbuf As New StringBuilder
                sbuf.Append("SharedIO.SimpleXmlDocumentWriteでエラーが発生しました。").AppendLine
                sbuf.Append("指定されたタグが複数存在します。")
                Throw New BaseException(sbuf.ToString, False)
            ElseIf tags.Count = 0 Then
                If isTagCreate = False Then
                    Dim sbuf As New StringBuilder
                    sbuf.Append("SharedIO.SimpleXmlDocumentWriteでエラーが発生しました。").AppendLine
                    sbuf.Append("指定されたタグが見つかりません。")
                    Throw New BaseException(sbuf.ToString, False)
                End If
                ' The new element goes directly under the root. The list is then fetched again so
                ' that Item(0) below refers to it.
                xdocEle.AppendChild(xdoc.CreateElement(tag))
                tags = xdocEle.GetElementsByTagName(tag)
            End If

            ' 　タグへ書込実行
            tags.Item(0).InnerText = value

            ' 　XMLドキュメントへ保存
            xdoc.Save(xml)

        End Sub

        ''' <param name="xml">XML名称</param>
        ''' <param name="tag">タグ名</param>
        Public Shared Sub SimpleXmlDocumentWrite(xml As String,
                                                 tag As String,
                                                 value As String)

            ' 　書込実行
            SimpleXmlDocumentWrite(xml, tag, value, False, False)

        End Sub

#End Region

    End Class

End Namespace
