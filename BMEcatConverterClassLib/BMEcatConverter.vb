Imports System.Globalization
Imports System.IO
Imports ExcelDataReader

''' <summary>
''' Turns the product rows of an Excel workbook into a BMEcat 2005 catalogue. Each sheet's first
''' row holds BMEcat element names; the metadata sheet's second row holds the header values.
''' </summary>
Public Class BMEcatConverter

    Public Sub New()
        Logger = New EventLogger()
    End Sub

    Public WithEvents Logger As EventLogger

    ' Set only while MakeBMEcat runs, so its lines also reach the log file.
    Private _logFile As String

    Private Shared ReadOnly Ns As XNamespace = "http://www.bmecat.org/bmecat/2005"

    Public Sub WriteLog(Strg As String)
        If _logFile IsNot Nothing Then File.AppendAllText(_logFile, Strg & vbCrLf)
        Logger.Info = Strg
    End Sub

    ' MaxRecords -1 converts every product row. A file that is not Excel throws ExcelDataReader's
    ' HeaderException unwrapped; a missing sheet throws an ArgumentException.
    Public Sub MakeBMEcat(MaxRecords As Integer, InFile As String, TableName As String, OutFile As String,
                          MetaDataTable As String, LogFile As String, Modulo As Integer)
        ' The path is stored for the whole run so every WriteLog call inside MakeBMEcat also
        ' appends to this run's log file.
        _logFile = LogFile
        Try
            WriteLog("Reading " & InFile)
            Dim sheets = ReadSheets(InFile)
            ' Header values come only from the metadata sheet's first data row; a sheet with just
            ' a header row makes the (0) index throw.
            Dim meta = Sheet(sheets, MetaDataTable)(0)
            Dim catalog = New XElement(Ns + "T_NEW_CATALOG")
            Dim count = 0

            For Each row In Sheet(sheets, TableName)
                ' Because count starts at 0 and only grows, a MaxRecords of -1 never matches and
                ' every row is taken, while 0 gives an empty catalogue; with 3 and five rows, the
                ' loop exits before the fourth.
                If count = MaxRecords Then Exit For
                catalog.Add(Product(row))
                count += 1
                ' Progress goes out on every Modulo-th product: with Modulo 2 and five rows, lines
                ' appear after products 2 and 4.
                If count Mod Modulo = 0 Then WriteLog(count & " products converted...")
            Next

            ' The header is built after the products but is placed before them in the root below,
            ' which fixes the element order in the file.
            Dim header = New XElement(Ns + "HEADER",
                New XElement(Ns + "CATALOG",
                    Field(meta, "LANGUAGE", True), Field(meta, "CATALOG_ID", True),
                    Field(meta, "CATALOG_VERSION", True), Field(meta, "CATALOG_NAME"), Field(meta, "CURRENCY")),
                New XElement(Ns + "SUPPLIER", Field(meta, "SUPPLIER_NAME", True)))
            Dim doc = New XDocument(New XElement(Ns + "BMECAT", New XAttribute("version", "2005"), header, catalog))
            doc.Save(OutFile)
            WriteLog(count & " products written to " & OutFile)
        Finally
            ' Clearing the path even when an exception escapes keeps later WriteLog calls from
            ' appending to this run's log file.
            _logFile = Nothing
        End Try
        ' This line reaches only Logger, since the path is already cleared, and it is skipped
        ' whenever an exception leaves the Try.
        WriteLog("conversion_done")
    End Sub

    Private Shared Function Product(row As Dictionary(Of String, String)) As XElement
        ' Field returns Nothing for an empty optional cell and XElement ignores Nothing content,
        ' so such children drop out while their container elements stay.
        Return New XElement(Ns + "PRODUCT", New XAttribute("mode", "new"),
            Field(row, "SUPPLIER_PID", True),
            New XElement(Ns + "PRODUCT_DETAILS",
                Field(row, "DESCRIPTION_SHORT", True), Field(row, "DESCRIPTION_LONG"),
                Field(row, "INTERNATIONAL_PID", False, New XAttribute("type", "gtin")),
                Field(row, "MANUFACTURER_PID"), Field(row, "MANUFACTURER_NAME")),
            New XElement(Ns + "PRODUCT_ORDER_DETAILS",
                Field(row, "ORDER_UNIT", True), Field(row, "CONTENT_UNIT", True), Field(row, "NO_CU_PER_OU"),
                Field(row, "PRICE_QUANTITY"), Field(row, "QUANTITY_MIN")),
            New XElement(Ns + "PRODUCT_PRICE_DETAILS",
                New XElement(Ns + "PRODUCT_PRICE", New XAttribute("price_type", "net_list"),
                    Field(row, "PRICE_AMOUNT", True), Field(row, "PRICE_CURRENCY"), Field(row, "TAX"))))
    End Function

    ' An empty cell leaves an optional element out; a required one is written anyway, so the
    ' validator reports it.
    Private Shared Function Field(row As Dictionary(Of String, String), Name As String,
                                  Optional Required As Boolean = False, Optional Attribute As XAttribute = Nothing) As XElement
        Dim value As String = Nothing
        ' A column missing from the sheet leaves value Nothing, which is handled exactly like an
        ' empty cell.
        row.TryGetValue(Name, value)
        If String.IsNullOrEmpty(value) AndAlso Not Required Then Return Nothing
        ' A Nothing Attribute is ignored by the constructor; only INTERNATIONAL_PID passes one.
        Return New XElement(Ns + Name, Attribute, value)
    End Function

    Private Shared Function Sheet(sheets As Dictionary(Of String, List(Of Dictionary(Of String, String))),
                                  Name As String) As List(Of Dictionary(Of String, String))
        ' The default dictionary comparer makes the sheet name match case-sensitive.
        If Not sheets.ContainsKey(Name) Then Throw New ArgumentException("Sheet " & Name & " not found in InFile.")
        Return sheets(Name)
    End Function

    ' Each sheet becomes its non-empty rows below the header row, keyed by the header's names.
    Private Shared Function ReadSheets(InFile As String) As Dictionary(Of String, List(Of Dictionary(Of String, String)))
        Dim sheets As New Dictionary(Of String, List(Of Dictionary(Of String, String)))
        Using stream = File.Open(InFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
              reader = ExcelReaderFactory.CreateReader(stream)
            Do
                Dim rows As New List(Of Dictionary(Of String, String))
                Dim names As String() = Nothing
                While reader.Read()
                    Dim cells(reader.FieldCount - 1) As Object
                    reader.GetValues(cells)
                    ' Convert.ToString turns an empty cell into an empty string, and the invariant
                    ' culture keeps numbers such as 12.5 written with a dot whatever the machine's
                    ' locale.
                    Dim texts = cells.Select(Function(c) Convert.ToString(c, CultureInfo.InvariantCulture).Trim()).ToArray()
                    If names Is Nothing Then
                        names = texts
                    ElseIf texts.Any(Function(t) t <> "") Then
                        Dim row As New Dictionary(Of String, String)
                        For i = 0 To names.Length - 1
                            ' Duplicate header names share one key, so the rightmost such column's
                            ' value wins.
                            row(names(i)) = texts(i)
                        Next
                        rows.Add(row)
                    End If
                End While
                ' Each pass of the outer loop stores one worksheet; a sheet with only its header
                ' row, or no rows, is stored as an empty list.
                sheets(reader.Name) = rows
            Loop While reader.NextResult()
        End Using
        Return sheets
    End Function

End Class
