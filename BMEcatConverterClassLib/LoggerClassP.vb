' Validates an XML file against an XSD schema and reports the result as text through a logger.
' XMLValidator loads the document and lets XmlValidationErrorBuilder collect error events during
' validation. It then writes either the error list or a success message into EventLogger.Info,
' followed by "validation_finished". Each write raises XEvent, so handlers must read Info before
' the next write replaces it.
Imports System.Xml
Imports System.Xml.Schema
Imports System.Text

Public Class XmlValidationErrorBuilder
    Private _errors As List(Of ValidationEventArgs) = New List(Of ValidationEventArgs)()


    Public Sub ValidationEventHandler(sender As Object, args As ValidationEventArgs)
        ' Warnings are dropped, so a document with only warnings counts as valid.
        If args.Severity = XmlSeverityType.[Error] Then
            _errors.Add(args)
        End If
    End Sub

    Public Function GetErrors() As String
        ' Returns Nothing rather than an empty string when nothing was collected, and
        ' ValidateXDocument relies on that to pick the success branch.
        If _errors.Count <> 0 Then
            Dim builder = New StringBuilder()
            builder.Append("The following ")
            builder.Append(_errors.Count.ToString())
            builder.AppendLine(" error(s) were found while validating the XML document against the XSD:")

            For Each args In _errors
                builder.Append("* ")
                builder.AppendLine(args.Message)
            Next

            Return builder.ToString()
        Else
            Return Nothing
        End If
    End Function
End Class


Public Class XMLValidator

    Public Sub New()
        Logger = New EventLogger()
    End Sub

    Public WithEvents Logger As EventLogger

    Public Sub WriteLog(Strg As String)
        Logger.Info = Strg
    End Sub

    ' Validates a xml file with a xsd file
    Public Sub ValidateXDocument(xmlFilePath As String, xsdFilePath As String)
        Dim xdoc = Xml.Linq.XDocument.Load(xmlFilePath)
        Dim xsd = New XmlSchemaSet()
        ' A Nothing namespace makes the set use the schema file's own targetNamespace.
        xsd.Add(vbNullString, xsdFilePath)
        Dim errorBuilder = New XmlValidationErrorBuilder()
        ' Supplying a handler lets validation run past each error; with no handler the first error
        ' would throw.
        xdoc.Validate(xsd, New ValidationEventHandler(AddressOf errorBuilder.ValidationEventHandler))
        Dim errors = errorBuilder.GetErrors()

        If errors IsNot Nothing Then
            Call WriteLog("Validation failed. Erors: " & errors)
            Call WriteLog("validation_finished")
        Else
            Call WriteLog("Validation OK. No errors in this document.")
            Call WriteLog("validation_finished")
        End If
        xdoc = Nothing
    End Sub

End Class

Public Class EventLogger
    Public Event XEvent()
    Public Event YEvent()

    Public Sub RaiseEvents()
        RaiseEvent XEvent()
        RaiseEvent YEvent()
    End Sub

    Private _info As String
    Public Property Info As String
        Get
            Return _info
        End Get
        Set(value As String)
            _info = value
            ' Only XEvent fires on assignment, while YEvent fires only through RaiseEvents.
            RaiseEvent XEvent()
        End Set
    End Property

End Class
