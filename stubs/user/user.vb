' Stand-in for the outside licence library "user" (user.user): the licence check always refuses
' (no licence key is made or accepted here), and XMLRead reads one element of an XML file.
Namespace Global.user

    Public Class user

        ''' <summary>
        ''' ライセンス確認。この代替品では常に False(ライセンスなし)を返す。
        ''' </summary>
        Public Shared Function EWUser(ByVal xmlPath As String) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' XML ファイルから要素 elementName の文字列を返す。要素またはファイルがなければ ""。
        ''' </summary>
        Public Shared Function XMLRead(ByVal elementName As String, ByVal xmlPath As String) As String
            If Not System.IO.File.Exists(xmlPath) Then Return ""
            Dim doc As New System.Xml.XmlDocument()
            doc.Load(xmlPath)
            Dim node As System.Xml.XmlNodeList = doc.GetElementsByTagName(elementName)
            If node.Count = 0 Then Return ""
            Return node(0).InnerText
        End Function

    End Class

End Namespace
