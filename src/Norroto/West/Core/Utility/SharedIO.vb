Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' XMLファイルの読み書きを行う共通処理です。
    ''' </summary>
    Public Class SharedIO

        ''' <summary>
        ''' The file is a Values root of Value elements, each named by its Key attribute, such as
        ''' &lt;Values&gt;&lt;Value Key="a"&gt;1&lt;/Value&gt;&lt;/Values&gt;.
        ''' </summary>
        Private Const ROOT_NAME As String = "Values"
        Private Const ITEM_NAME As String = "Value"
        Private Const KEY_NAME As String = "Key"

        ''' <summary>
        ''' キーと値の組を持つXMLファイルから値を読み込みます。ファイルやキーがない場合はdefaultValueを返します。
        ''' </summary>
        Public Shared Function SimpleXmlDocumentRead(ByVal filePath As String, ByVal key As String, ByVal defaultValue As String) As String
            ' A file that exists but is not well-formed XML is not defaulted: Load throws.
            If File.Exists(filePath) = False Then Return defaultValue
            Dim doc As New XmlDocument
            doc.Load(filePath)
            Dim node = FindNode(doc, key)
            If node Is Nothing Then Return defaultValue
            Return node.InnerText
        End Function

        ''' <summary>
        ''' キーと値の組を持つXMLファイルに値を書き込みます。
        ''' isCreateFile=Trueの場合はファイルがなければ作成し、isCreateKey=Trueの場合はキーがなければ追加します。
        ''' </summary>
        Public Shared Sub SimpleXmlDocumentWrite(ByVal filePath As String, ByVal key As String, ByVal value As String, ByVal isCreateFile As Boolean, ByVal isCreateKey As Boolean)
            Dim doc As New XmlDocument
            If File.Exists(filePath) Then
                ' Saving later rewrites the whole document, so the other keys already in the file
                ' are kept.
                doc.Load(filePath)
            ElseIf isCreateFile Then
                doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
                doc.AppendChild(doc.CreateElement(ROOT_NAME))
            Else
                Throw New FileNotFoundException("ファイルが存在しません。", filePath)
            End If
            Dim node = FindNode(doc, key)
            If node Is Nothing Then
                ' With isCreateKey False a missing key returns before Save, so nothing is written,
                ' not even a file just built in memory.
                If isCreateKey = False Then Return
                node = doc.CreateElement(ITEM_NAME)
                node.SetAttribute(KEY_NAME, key)
                doc.DocumentElement.AppendChild(node)
            End If
            ' Nothing is stored as empty text.
            node.InnerText = If(value, "")
            doc.Save(filePath)
        End Sub

        ''' <summary>
        ''' オブジェクトをXMLファイルに保存します。
        ''' </summary>
        Public Shared Sub XmlSerialize(ByVal filePath As String, ByVal type As Type, ByVal obj As Object)
            ' Overwrites any existing file, writing UTF-8 without a byte order mark.
            Using sw As New StreamWriter(filePath, False, New System.Text.UTF8Encoding(False))
                Dim xs As New XmlSerializer(type)
                xs.Serialize(sw, obj)
            End Using
        End Sub

        ''' <summary>
        ''' XMLファイルからオブジェクトを読み込みます。
        ''' </summary>
        Public Shared Function XmlDeSerialize(ByVal filePath As String, ByVal type As Type) As Object
            ' StreamReader detects a byte order mark and otherwise reads UTF-8, so files from
            ' XmlSerialize load back.
            Using sr As New StreamReader(filePath)
                Dim xs As New XmlSerializer(type)
                Return xs.Deserialize(sr)
            End Using
        End Function

        Private Shared Function FindNode(ByVal doc As XmlDocument, ByVal key As String) As XmlElement
            ' Only direct children of the root are searched and the first element whose Key
            ' matches is returned, so a later duplicate key is neither read nor written.
            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                Dim el = TryCast(node, XmlElement)
                If el IsNot Nothing AndAlso el.GetAttribute(KEY_NAME) = key Then Return el
            Next
            Return Nothing
        End Function

    End Class
End Namespace
