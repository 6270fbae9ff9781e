Imports System.Xml

''' <summary>
''' Reading of DF-e documents.
''' </summary>
Public Class cXML

    ''' <summary>
    ''' True when the document is a DF-e, that is it has an infNFe element (alone or inside
    ''' nfeProc); varChave then gets that element's Id less its "NFe" prefix.
    ''' </summary>
    Public Shared Function Confere_DFe(varXMLDoc As XmlDocument, ByRef varChave As String) As Boolean
        Dim varInfNFe As XmlElement = XML_SelectNode(varXMLDoc, "infNFe", 1)
        If IsNothing(varInfNFe) Then Return False

        varChave = varInfNFe.GetAttribute("Id")
        If varChave.StartsWith("NFe") Then varChave = varChave.Substring(3)
        Return True
    End Function

    ''' <summary>
    ''' The varN-th element named varNome in any namespace, 1 being the first, or Nothing.
    ''' </summary>
    Public Shared Function XML_SelectNode(varXMLDoc As XmlDocument, varNome As String, varN As Integer) As XmlNode
        Dim varLista As XmlNodeList = varXMLDoc.GetElementsByTagName(varNome, "*")
        If varN < 1 Or varN > varLista.Count Then Return Nothing
        Return varLista(varN - 1)
    End Function
End Class
