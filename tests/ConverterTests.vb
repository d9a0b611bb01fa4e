Imports BMEcatConverterClassLib

Public Class ConverterTests

    ''' <summary>
    ''' Both fixtures are read from the test output folder, so they must be copied there with the
    ''' build; the Form1 and validator tests reuse them.
    ''' </summary>
    Public Shared ReadOnly Template As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BMEcatConverter-ProductData-Template.xlsx")
    Public Shared ReadOnly Schema As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "bmecat_2005.xsd")
    Shared ReadOnly Bme As XNamespace = "http://www.bmecat.org/bmecat/2005"

    Public Shared Function NewDir() As String
        ' A fresh random folder per call keeps runs and parallel tests from sharing output or log
        ' files.
        Dim dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' With -1 all five template rows are converted and with 3 the loop stops early; Modulo 2 makes
    ''' both cases log after the second product.
    ''' </summary>
    <Theory>
    <InlineData(-1, 5)>
    <InlineData(3, 3)>
    Public Sub ConvertsTemplateWithHeaderProductsAndLog(MaxRecords As Integer, Expected As Integer)
        Dim dir = NewDir()
        Dim outFile = Path.Combine(dir, "out.xml"), logFile = Path.Combine(dir, "bmecatconverter.log")
        Dim converter As New BMEcatConverter
        Dim lines As New List(Of String)
        ' The handler reads Info at each event, capturing every line WriteLog sends, including
        ' those after the log file path is cleared.
        AddHandler converter.Logger.XEvent, Sub() lines.Add(converter.Logger.Info)

        converter.MakeBMEcat(MaxRecords, Template, "ProductData", outFile, "CatalogMetaData", logFile, 2)

        Dim root = XDocument.Load(outFile).Root
        Assert.Equal("2005", root.Attribute("version").Value)
        Assert.Equal("EXAMPLE-2026", root.Element(Bme + "HEADER").Element(Bme + "CATALOG").Element(Bme + "CATALOG_ID").Value)
        Dim products = root.Element(Bme + "T_NEW_CATALOG").Elements(Bme + "PRODUCT").ToList()
        Assert.Equal(Expected, products.Count)
        Dim first = products(0)
        Assert.Equal("A-1001", first.Element(Bme + "SUPPLIER_PID").Value)
        Dim gtin = first.Descendants(Bme + "INTERNATIONAL_PID").Single()
        Assert.Equal("gtin", gtin.Attribute("type").Value)
        Assert.Equal("4012345000016", gtin.Value)
        Assert.Equal("12.5", first.Descendants(Bme + "PRICE_AMOUNT").Single().Value)
        ' Only the full run reaches the fifth row, whose empty long description must leave
        ' DESCRIPTION_LONG out.
        If Expected = 5 Then Assert.Empty(products(4).Descendants(Bme + "DESCRIPTION_LONG"))

        ' conversion_done is checked in the event lines because it is sent after the log file path
        ' is cleared.
        Assert.Equal("conversion_done", lines.Last())
        Dim logged = File.ReadAllLines(logFile)
        Assert.Contains("2 products converted...", logged)
        Assert.Contains(Expected & " products written to " & outFile, logged)
    End Sub

    <Fact>
    Public Sub NonExcelFileAndMissingSheetFailDifferently()
        Dim dir = NewDir()
        Dim textFile = Path.Combine(dir, "products.txt")
        File.WriteAllText(textFile, "SUPPLIER_PID;DESCRIPTION_SHORT")
        Dim converter As New BMEcatConverter

        Dim notExcel = Record.Exception(Sub() converter.MakeBMEcat(-1, textFile, "ProductData", Path.Combine(dir, "out.xml"), "CatalogMetaData", Path.Combine(dir, "log"), 250))
        ' The text file must fail inside ExcelDataReader with the HResult asserted here, while the
        ' missing sheet below raises the converter's own ArgumentException with a different one.
        Assert.Equal(-2146233088, notExcel.HResult)

        Dim noSheet = Record.Exception(Sub() converter.MakeBMEcat(-1, Template, "NoSuchSheet", Path.Combine(dir, "out.xml"), "CatalogMetaData", Path.Combine(dir, "log"), 250))
        Assert.NotNull(noSheet)
        Assert.NotEqual(-2146233088, noSheet.HResult)
    End Sub

End Class
