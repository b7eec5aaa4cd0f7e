' Stands in for the two MSXML COM classes the code makes with CreateObject: Microsoft.XMLHTTP (an HTTP request,
' handed on to .NET's WebClient) and Microsoft.XMLDOM (an XML document, handed on to .NET's XmlDocument), with the
' members the code calls late-bound. Compiled into EID, so CreateObject finds them by their ProgId.
Imports System.Runtime.InteropServices
Imports System.Xml

Namespace MSXML

    <ComVisible(True), ProgId("Microsoft.XMLHTTP")>
    Public Class XMLHTTP
        Private RequestUrl As String
        Public Status As Integer
        Public responseXML As New XMLDOM

        Public Sub Open(ByVal Method As String, ByVal Url As String, Optional ByVal Async As Boolean = False)
            RequestUrl = Url
        End Sub

        Public Sub send()
            Try
                Using Client As New Net.WebClient
                    responseXML.LoadXml(Client.DownloadString(RequestUrl))
                End Using
                Status = 200
            Catch ex As Net.WebException When TypeOf ex.Response Is Net.HttpWebResponse
                Status = CInt(CType(ex.Response, Net.HttpWebResponse).StatusCode)
            End Try
        End Sub
    End Class

    <ComVisible(True), ProgId("Microsoft.XMLDOM")>
    Public Class XMLDOM
        Inherits XmlDocument

        Public ReadOnly Property XML As String
            Get
                Return OuterXml
            End Get
        End Property

        Public Overrides Function CreateElement(ByVal prefix As String, ByVal localName As String, ByVal namespaceURI As String) As XmlElement
            Return New Element(prefix, localName, namespaceURI, Me)
        End Function

        Public Class Element
            Inherits XmlElement

            Public Sub New(ByVal prefix As String, ByVal localName As String, ByVal namespaceURI As String, ByVal doc As XmlDocument)
                MyBase.New(prefix, localName, namespaceURI, doc)
            End Sub

            Public ReadOnly Property nodeTypedValue As String
                Get
                    Return InnerText
                End Get
            End Property
        End Class
    End Class
End Namespace
