' Moves values to and from XML text through one string-holding wrapper. MarshalledValue converts
' an Integer, String, Boolean, Double, DateTime or Double array to text with the Globals helpers
' when it is constructed, and converts the text back on request with the matching As methods.
' Writer turns each typed WriteElement call into a MarshalledValue and writes its text as a whole
' element on the wrapped XmlWriter. Start and end calls pass straight through, so the caller must
' pair them.
Imports System.Xml

Namespace Xml
	#Region "MarshalledValue"
	Public Class MarshalledValue
		''' <summary>
		''' Holds only the text form; the typed As methods parse it again on every call.
		''' </summary>
		Private _Value As String
		Public Sub New(ByVal Value As Integer)
			_Value = Globals.ToXmlNumber(Value)
		End Sub

		Public Sub New(ByVal Value As String)
			_Value = Value
		End Sub

		Public Sub New(ByVal Value As Boolean)
			_Value = Globals.ToXmlBoolean(Value)
		End Sub

		Public Sub New(ByVal Value As Double)
			_Value = Globals.ToXmlNumber(Value)
		End Sub

		Public Sub New(ByVal Value As DateTime)
			_Value = Globals.ToXmlDate(Value)
		End Sub

		Public Sub New(ByVal Value As Double())
			_Value = Globals.ToXmlNumbers(Value)
		End Sub

		Public Function AsInteger() As Integer
			' Integers are read back through the number parser and then CInt, so a stored fraction
			' is rounded.
			Return CInt(Globals.FromXmlNumber(_Value))
		End Function

		Public Function AsString() As String
			' Concatenating with "" turns a Nothing value into an empty string, as does AsXmlText.
			Return "" & _Value
		End Function

		Public Function AsDouble() As Double
			Return Globals.FromXmlNumber(_Value)
		End Function

		Public Function AsDoubles() As Double()
			Return Globals.FromXmlNumbers(_Value)
		End Function

		Public Function AsBoolean() As Boolean
			Return Globals.FromXmlBoolean(_Value)
		End Function

		Public Function AsDate() As Date
			Return Globals.FromXmlDate(_Value)
		End Function

		Public Function AsXmlText() As String
			Return _Value & ""
		End Function
	End Class
	#End Region

	Public Class Writer
		Private _InnerWriter As System.Xml.XmlWriter
		Public Sub New(ByVal InnerWriter As System.Xml.XmlWriter)
			_InnerWriter = InnerWriter
		End Sub

		Public Sub WriteElement(ByVal Tag As String, ByVal Value As MarshalledValue)
			' This overload writes text that was already converted; the overloads below convert
			' the value first.
			InnerWriter.WriteElementString(Tag, Value.AsXmlText())
		End Sub

		Public Sub WriteElement(ByVal Tag As String, ByVal Value As Boolean)
			InnerWriter.WriteElementString(Tag, New MarshalledValue(Value).AsXmlText())
		End Sub

		Public Sub WriteElement(ByVal Tag As String, ByVal Value As Double)
			InnerWriter.WriteElementString(Tag, New MarshalledValue(Value).AsXmlText())
		End Sub

		Public Sub WriteElement(ByVal Tag As String, ByVal Value As String)
			InnerWriter.WriteElementString(Tag, New MarshalledValue(Value).AsXmlText())
		End Sub

		Public Sub WriteElement(ByVal Tag As String, ByVal Value As DateTime)
			InnerWriter.WriteElementString(Tag, New MarshalledValue(Value).AsXmlText())
		End Sub

		Public Sub WriteElement(ByVal Tag As String, ByVal Value As Double())
			InnerWriter.WriteElementString(Tag, New MarshalledValue(Value).AsXmlText())
		End Sub

		Public Sub WriteStartElement(ByVal Tag As String)
			InnerWriter.WriteStartElement(Tag)
		End Sub

		Public Sub WriteEndElement()
			InnerWriter.WriteEndElement()
		End Sub

		''' <summary>
		''' Exposes the wrapped writer, which every method above writes through.
		''' </summary>
		Public ReadOnly Property InnerWriter() As System.Xml.XmlWriter
			Get
				Return _InnerWriter
			End Get
		End Property

	End Class
End Namespace
