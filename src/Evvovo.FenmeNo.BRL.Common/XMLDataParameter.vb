' Stores string parameters as child elements of a ParamSet root in XmlDataParameter.xml, in the
' application's directory. WriteInXML creates the file with an empty ParamSet if it is absent,
' then loads it, updates or appends the named element and saves it. GetXmlElementValue loads the
' file and returns the element's text. Both reload the file into the one shared XmlDocument on
' every call, and both turn any error into an empty string or False.
Imports System.Xml

Public Class XMLDataParameter
    Private XmlDoc As New XmlDocument With {.XmlResolver = Nothing}

    ''' <summary>
    ''' Saves a document holding only a UTF-8 declaration and an empty ParamSet root, replacing any
    ''' file at that path.
    ''' </summary>
    Private Sub CreateXml()
        Dim xmlNode As XmlNode

        Dim xmlDeclaration As XmlDeclaration = XmlDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty)
        XmlDoc.AppendChild(xmlDeclaration)

        xmlNode = XmlDoc.CreateNode(XmlNodeType.Element, "ParamSet", "")
        xmlNode.InnerText = ""
        XmlDoc.AppendChild(xmlNode)

        XmlDoc.Save(My.Application.Info.DirectoryPath & "\XmlDataParameter.xml")
    End Sub

    ''' <summary>
    ''' elementID is evaluated as an XPath relative to ParamSet. A missing file, a missing element
    ''' and any other exception all give an empty string, so callers cannot tell an absent value
    ''' from an empty one.
    ''' </summary>
    Public Function GetXmlElementValue(ByVal elementID As String) As String
        Dim sRet As String

        Dim xmlNode As XmlNode
        Dim xmlNodeC As XmlNode

        Try
            If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\XmlDataParameter.xml") = True Then
                XmlDoc.Load(My.Application.Info.DirectoryPath & "\XmlDataParameter.xml")

                xmlNode = XmlDoc.SelectSingleNode("//ParamSet")
                xmlNodeC = xmlNode.SelectSingleNode(elementID)
                sRet = xmlNodeC.InnerText.ToString
                If sRet Is Nothing Then
                    Return ""
                Else
                    Return sRet
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Function WriteInXML(ByVal elementID As String, ByVal elementValue As String) As Boolean

        Dim xmlNode As XmlNode
        Dim xmlNodeC As XmlNode
        Dim xmlElem As XmlElement

        Try
            If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\XmlDataParameter.xml") = False Then
                CreateXml()
            End If

            XmlDoc.Load(My.Application.Info.DirectoryPath & "\XmlDataParameter.xml")

            ' An existing element is updated, even one with empty text; otherwise a new element
            ' with that name is appended.
            If XmlDoc.SelectSingleNode("//ParamSet").SelectSingleNode(elementID) IsNot Nothing Then
                xmlNode = XmlDoc.SelectSingleNode("//ParamSet")
                xmlNodeC = xmlNode.SelectSingleNode(elementID)
                xmlNodeC.InnerText = elementValue
                XmlDoc.Save(My.Application.Info.DirectoryPath & "\XmlDataParameter.xml")
            Else
                xmlNode = XmlDoc.SelectSingleNode("//ParamSet")
                ' CreateElement throws for a name that is not a valid XML name, and the catch
                ' turns that into False.
                xmlElem = XmlDoc.CreateElement(elementID)
                xmlElem.InnerText = elementValue
                xmlNode.AppendChild(xmlElem)
                XmlDoc.Save(My.Application.Info.DirectoryPath & "\XmlDataParameter.xml")
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
