Imports BMEcatConverterClassLib

Public Class ValidatorTests

    Private Shared Function Validate(XmlFile As String) As List(Of String)
        Dim validator As New XMLValidator
        Dim lines As New List(Of String)
        ' Every validator message is collected in order, so the assertions can check both the
        ' verdict and the final line.
        AddHandler validator.Logger.XEvent, Sub() lines.Add(validator.Logger.Info)
        validator.ValidateXDocument(XmlFile, ConverterTests.Schema)
        Return lines
    End Function

    <Fact>
    Public Sub ConverterOutputPassesAndMissingSupplierPidFails()
        Dim dir = ConverterTests.NewDir()
        Dim outFile = Path.Combine(dir, "out.xml")
        ' The converter's unmodified output is the baseline that has to pass before the altered
        ' copy is checked.
        Call New BMEcatConverter().MakeBMEcat(-1, ConverterTests.Template, "ProductData", outFile, "CatalogMetaData", Path.Combine(dir, "log"), 250)

        Assert.Equal({"Validation OK. No errors in this document.", "validation_finished"}, Validate(outFile))

        Dim doc = XDocument.Load(outFile)
        ' Deleting the first product's SUPPLIER_PID must make the schema check fail, with
        ' validation_finished still sent as the second line.
        doc.Descendants(XName.Get("SUPPLIER_PID", "http://www.bmecat.org/bmecat/2005")).First().Remove()
        doc.Save(outFile)
        Dim lines = Validate(outFile)
        Assert.StartsWith("Validation failed.", lines(0))
        Assert.Equal("validation_finished", lines(1))
    End Sub

End Class
