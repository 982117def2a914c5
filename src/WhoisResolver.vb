' Fetches an IP address's country code from an XML web service, reading the first child's
' countrycode element.
Imports System.Xml

Public Class WhoisResolver

	Private _country_code As String = ""

	Public Sub New()

	End Sub

	Public Function Resolve(_ip As String) As String
		Try
			Dim xmlDoc As New XmlDocument()
			xmlDoc.XmlResolver = Nothing
			_country_code = ""
			xmlDoc.Load("http://xml.utrace.de/?query=" + _ip)
			Dim elem As XmlElement = CType(xmlDoc.DocumentElement.ChildNodes(0), XmlElement)

			For Each node As XmlNode In elem.ChildNodes
				If node.Name = "countrycode" Then
					_country_code = node.ChildNodes(0).Value
				End If
			Next

			Return _country_code
		Catch ex As Exception
			' Any failure, such as network or XML errors, returns the text "False".
			Return "False"
		End Try
	End Function
End Class
