' Two read-only helpers that query one attribute on the first node an XPath expression selects in
' an XmlDocument. Both follow the same path: skip everything when the document is Nothing, select
' a single node, then scan all of its attributes, matching the name exactly and case-sensitively.
Imports System.IO.Path
Imports System.Xml
Imports System.Reflection

Public Module basXML
#Region "Extra XML utility functions"
    Public Function XmlExistsNodeAttrib(ByVal pXmlDoc As XmlDocument, ByVal pXpath As String, ByVal pXmlAttribName As String) As Boolean
        Dim mExists As Boolean = False
        If (Not (pXmlDoc Is Nothing)) Then
            Dim mXmlNode As XmlNode = pXmlDoc.SelectSingleNode(pXpath)
            If (Not (mXmlNode Is Nothing)) Then
                For Each mXmlAttrib As XmlAttribute In mXmlNode.Attributes
                    If (mXmlAttrib.Name = pXmlAttribName) Then
                        mExists = True
                    End If
                Next
            End If
        End If
        ' False when the document is Nothing, when the XPath matches no node, or when no attribute
        ' name matches.
        Return mExists
    End Function
    Public Function XmlGetNodeAttribString(ByVal pXmlDoc As XmlDocument, ByVal pXpath As String, ByVal pXmlAttribName As String) As String
        ' An empty string comes back both for a missing attribute and for one whose value is
        ' empty, so callers that need to tell these apart should check XmlExistsNodeAttrib first.
        Dim mReturnValue As String = ""
        If (Not (pXmlDoc Is Nothing)) Then
            Dim mXmlNode As XmlNode = pXmlDoc.SelectSingleNode(pXpath)
            If (Not (mXmlNode Is Nothing)) Then
                For Each mXmlAttrib As XmlAttribute In mXmlNode.Attributes
                    If (mXmlAttrib.Name = pXmlAttribName) Then
                        mReturnValue = mXmlAttrib.Value
                    End If
                Next
            End If
        End If
        Return mReturnValue
    End Function

#End Region


End Module
