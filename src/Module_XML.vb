Imports System.IO
Imports System.Xml

Module Module_XML

#Region "functions"

    '   XML READING (IMDb image cache)
    '   -----------------------------------------

    'load an xml file and select nodes; Nothing when the file is missing or unreadable
    Public Function readXMLdocument(ByVal my_File As String, ByVal my_XPath As String) As XmlNodeList
        Try
            If Not File.Exists(my_File) Then Return Nothing
            Dim my_Document As New XmlDocument
            ' Read through a stream so MONO_IOMAP maps the path.
            Using my_Stream As New FileStream(my_File, FileMode.Open, FileAccess.Read)
                my_Document.Load(my_Stream)
            End Using
            Return my_Document.SelectNodes(my_XPath)
        Catch ex As Exception
            Update_LOG("ERROR [readXMLdocument(" & my_File & ")] " & ex.Message, False, "", False)
            Return Nothing
        End Try
    End Function

    'text of a child element; my_Default when the node or the child is missing
    Public Function readXML(ByVal my_Node As XmlNode, ByVal my_Child As String, ByVal my_Default As String, ByVal my_P4 As Boolean, ByVal my_P5 As String) As String
        ' my_P4 is always False and my_P5 always "" in the callers.
        If my_Node Is Nothing Then Return my_Default
        Dim my_ChildNode As XmlNode = my_Node.SelectSingleNode(my_Child)
        If my_ChildNode Is Nothing Then Return my_Default
        Return my_ChildNode.InnerText
    End Function

    'value of an attribute; "" when missing
    Public Function readXMLattribute(ByVal my_Node As XmlNode, ByVal my_Attribute As String) As String
        If my_Node Is Nothing OrElse my_Node.Attributes Is Nothing Then Return ""
        Dim my_Attr As XmlAttribute = my_Node.Attributes(my_Attribute)
        If my_Attr Is Nothing Then Return ""
        Return my_Attr.Value
    End Function

#End Region '   functions

End Module
