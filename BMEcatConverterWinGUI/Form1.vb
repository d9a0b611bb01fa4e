' Windows Forms front end that turns a product spreadsheet into a BMEcat XML file and then
' optionally checks that file against a schema. StartConversion collects the paths from the text
' boxes and starts ThreadMakeBMEcat on a worker thread. The converter's and validator's log events
' are marshalled back to the UI thread, where their text is appended to rtbLog. The text
' "conversion_done" hands control to the validator thread, and "validation_finished" ends the run.
' The start button and menu item stay disabled from the start of a conversion until one of those
' end paths re-enables them.
Imports BMEcatConverterClassLib
Imports System.Net
Imports System.IO


Public Class Form1
    Dim Converter As New BMEcatConverter
    Dim Validator As New XMLValidator
    Dim myWebClient As New WebClient

    Dim Logtext As String

    ''' <summary>
    ''' Field initializers run in declaration order, so BaseURL is already read from app settings
    ''' when SchemaDefault is built from it just below.
    ''' </summary>
    Dim BaseURL As String = System.Configuration.ConfigurationManager.AppSettings("BaseURL")
    Dim SchemaDefault As String = BaseURL & SchemaDefaultFile
    Const SchemaDefaultFile = "bmecat_2005.xsd"
    Const FAQURL = "https://www.catalogtools.example/bmecatconverter-faq.html"
    Const URLCONTACT = "https://www.catalogtools.example/contact"
    Const TemplateFile = "BMEcatConverter-ProductData-Template.xlsx"
    ''' <summary>
    ''' Ends with a backslash, so the download handlers append a bare file name to it.
    ''' </summary>
    Dim downloadPath As String = Environ("USERPROFILE") & "\Documents" & "\"

    Dim MaxRecords As Integer = -1
    Const Modulo = 250
    Dim InFile As String
    Dim OutFile As String
    Dim LogFile As String
    Const TableName = "ProductData"
    Const MetaDataTable = "CatalogMetaData"
    Dim ValidateFile As Boolean = True

    Dim SchemaFile As String

    ''' <summary>
    ''' Runs on the worker thread started by StartConversion, and it reads the fields that
    ''' StartConversion filled in just before.
    ''' </summary>
    Sub ThreadMakeBMEcat()

        'Blocking call. Will be run in separate thread.
        If ckboxTestmode.Checked = True Then
            ' Test mode passes 3 as the record limit; otherwise -1 is passed, and its meaning
            ' rests with MakeBMEcat.
            MaxRecords = 3
        Else
            MaxRecords = -1
        End If


        Try
            Converter.MakeBMEcat(MaxRecords, InFile, TableName, OutFile, MetaDataTable, LogFile, Modulo)
        Catch ex As Exception
            ' One specific HResult is reported as non-Excel input, and any other failure gets a
            ' generic abort message. Both paths detach the converter handler and re-enable the
            ' start actions, because "conversion_done" will never arrive.
            If ex.HResult = -2146233088 Then
                Converter.WriteLog("File is not an Excel file. Please choose a valid file and restart.")
                RemoveHandler Converter.Logger.XEvent, AddressOf HandleConverterInfoEvent
                ActivateActions()
            Else
                Converter.WriteLog("Cannot start conversion. Aborting.")
                RemoveHandler Converter.Logger.XEvent, AddressOf HandleConverterInfoEvent
                ActivateActions()
            End If

        End Try

    End Sub


    Sub ThreadValidateDocument()
        Try
            Validator.ValidateXDocument(OutFile, SchemaFile)
        Catch ex As Exception
            ' After the error text, it writes the same sentinel that HandleValidatorInfoEvent
            ' checks for, so that handler can still detach itself and re-enable the start actions.
            Validator.WriteLog("Error while validating file. Reason could be: Schema file not correct.")
            Validator.WriteLog("validation_finished")

        End Try

    End Sub

    Private Sub ActivateActions()
        ' Called from worker threads, so it re-enters itself through Invoke to touch the controls
        ' on the UI thread.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf ActivateActions))
        Else
            btStartConversion.Enabled = True
            mnStartConversion.Enabled = True
        End If

    End Sub

    Private Sub DeactivateActions()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf ActivateActions))
        Else
            btStartConversion.Enabled = False
            mnStartConversion.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so Logger.Info is read on the UI thread while the raising thread
    ''' waits.
    ''' </summary>
    Private Sub HandleConverterInfoEvent()


        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf HandleConverterInfoEvent))
        Else
            rtbLog.AppendText(Converter.Logger.Info + vbCrLf)
            If Converter.Logger.Info = "conversion_done" Then

                If ValidateFile Then
                    Converter.WriteLog("Starting validator...")

                    ' The converter handler is swapped for the validator handler before the
                    ' validator thread starts, so no validator message can be raised with nobody
                    ' listening.
                    RemoveHandler Converter.Logger.XEvent, AddressOf HandleConverterInfoEvent
                    Dim TValidator = New Threading.Thread(AddressOf ThreadValidateDocument)

                    AddHandler Validator.Logger.XEvent, AddressOf HandleValidatorInfoEvent
                    TValidator.Start()
                Else
                    ActivateActions()
                    RemoveHandler Converter.Logger.XEvent, AddressOf HandleConverterInfoEvent
                End If

                ' Shows the output path in the link label, which opens that file when clicked.
                LinkLabel1.Text = OutFile


            End If

        End If

    End Sub


    Private Sub HandleValidatorInfoEvent()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf HandleValidatorInfoEvent))
        Else
            rtbLog.AppendText(Validator.Logger.Info + vbCrLf)
            If Validator.Logger.Info = "validation_finished" Then
                RemoveHandler Validator.Logger.XEvent, AddressOf HandleValidatorInfoEvent
                ActivateActions()
            End If
        End If

    End Sub


    Private Sub OpenFileDialog(FileDialog As FileDialog, Fillbox As TextBox)
        If FileDialog.ShowDialog() = DialogResult.OK Then Fillbox.Text = FileDialog.FileName

    End Sub

    Private Sub OpenDirectoryDialog(DirectoryDialog As FolderBrowserDialog, Fillbox As TextBox)
        If DirectoryDialog.ShowDialog() = DialogResult.OK Then Fillbox.Text = DirectoryDialog.SelectedPath
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        OpenFileDialog(OpenFileDialog1, TextBox1)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        OpenDirectoryDialog(FolderBrowserDialog1, TextBox2)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        OpenFileDialog(OpenFileDialog1, TextBox3)

    End Sub

    Private Sub btStartConversion_Click(sender As Object, e As EventArgs) Handles btStartConversion.Click
        StartConversion()

    End Sub

    Private Sub StartConversion()
        ' Attached on every start and removed on every ending path below, so repeated runs don't
        ' append each message twice.
        AddHandler Converter.Logger.XEvent, AddressOf HandleConverterInfoEvent

        rtbLog.Clear()
        LinkLabel1.Text = ""
        LinkLabel1.Refresh()

        Dim OutDir = TextBox2.Text
        Const OutFileBase = "out.xml"
        Const LogFileBase = "bmecatconverter.log"

        ' For example, an empty TextBox2 fails Directory.Exists, so OutFile becomes the user's
        ' Documents folder followed by "\out.xml".
        If Not Directory.Exists(OutDir) Then
            Converter.WriteLog("Output directory not available. Using default.")
            OutDir = Environ("USERPROFILE") + "\Documents"
        End If

        Converter.WriteLog("Using: " + OutDir + " for output.")

        InFile = TextBox1.Text
        OutFile = OutDir & "\" & OutFileBase
        LogFile = OutDir & "\" & LogFileBase

        SchemaFile = TextBox3.Text
        ValidateFile = True

        ' TextBox3 starts with the "[Default: ...]" text set in Form1_Load, which is never an
        ' existing file, so it falls back to the schema URL. If a HEAD request to that URL fails,
        ' conversion still runs but validation is skipped.
        If Not File.Exists(SchemaFile) Then
            SchemaFile = SchemaDefault

            If Not URLExists(SchemaFile) Then
                ValidateFile = False

            End If
        End If

        ' Only a missing input file stops the run here. The start actions are never disabled on
        ' that path, so only the handler needs detaching.
        If File.Exists(InFile) Then
            btStartConversion.Enabled = False
            mnStartConversion.Enabled = False
            Converter.WriteLog("Starting converter. Reading InFile. This can take some time....")
            Dim TConverter = New Threading.Thread(AddressOf ThreadMakeBMEcat)
            TConverter.Start()
        Else
            Converter.WriteLog("No InFile selected or InFile not available. Please select InFile first.")
            RemoveHandler Converter.Logger.XEvent, AddressOf HandleConverterInfoEvent

        End If


    End Sub


    ''' <summary>
    ''' Sends a HEAD request, so no body is downloaded.
    ''' </summary>
    Function URLExists(url As String) As Boolean

        Dim request As WebRequest = WebRequest.Create(url)
        request.Method = "HEAD"
        Try

            Using response = request.GetResponse()
                ' Compares the status name with "OK", so only a 200 response counts; a 204, for
                ' instance, returns False.
                If CType(response, System.Net.HttpWebResponse).StatusCode.ToString = "OK" Then
                    Return True
                Else
                    Return False
                End If
            End Using

        Catch
            Return False
        End Try

    End Function

    Private Sub mnStartConversion_Click(sender As Object, e As EventArgs) Handles mnStartConversion.Click
        StartConversion()
    End Sub

    Private Sub mnChooseInfile_Click(sender As Object, e As EventArgs) Handles mnChooseInfile.Click
        OpenFileDialog(OpenFileDialog1, TextBox1)

    End Sub

    Private Sub mnChooseOutDir_Click(sender As Object, e As EventArgs) Handles mnChooseOutDir.Click
        OpenDirectoryDialog(FolderBrowserDialog1, TextBox2)

    End Sub

    Private Sub mnChooseSchema_Click(sender As Object, e As EventArgs) Handles mnChooseSchema.Click
        OpenFileDialog(OpenFileDialog1, TextBox3)

    End Sub

    Private Sub mnFAQ_Click(sender As Object, e As EventArgs) Handles mnFAQ.Click
        Try
            ' Hands the web address to explorer.exe, which opens it in the default browser.
            System.Diagnostics.Process.Start("explorer.exe", FAQURL)
        Catch ex As Exception
            MessageBox.Show("No Browser available. Please go yourself to: https://www.catalogtools.example/bmecatconverter-faq.html")

        End Try
    End Sub

    Private Sub LinkLabel1_Click(sender As Object, e As EventArgs) Handles LinkLabel1.Click

        Try
            ' Passes the output XML path to explorer.exe, which opens the file with its associated
            ' program.
            System.Diagnostics.Process.Start("explorer.exe", OutFile)
        Catch ex As Exception
            MessageBox.Show("No Browser available. Please go yourself to: " & OutFile)

        End Try

    End Sub

    Private Sub LinkLabel2_Click(sender As Object, e As EventArgs) Handles LinkLabel2.Click

        Try

            ' DownloadFile is synchronous, so the form stays unresponsive until the template is
            ' saved or the download fails.
            myWebClient.DownloadFile(BaseURL & TemplateFile, downloadPath & TemplateFile)
            MessageBox.Show("Downloaded template file to: " & downloadPath & TemplateFile)
            LinkLabel2.LinkVisited = True

        Catch ex As Exception
            MessageBox.Show("Cannot download file. Please go yourself to: " & BaseURL & TemplateFile)
        End Try

    End Sub

    Private Sub lblDownloadSchema_Click(sender As Object, e As EventArgs) Handles lblDownloadSchema.Click
        Try

            ' Downloads the same schema that validation falls back to and saves it to the user's
            ' Documents folder.
            myWebClient.DownloadFile(SchemaDefault, downloadPath & SchemaDefaultFile)
            MessageBox.Show("Downloaded template file to: " & downloadPath & SchemaDefaultFile)
            lblDownloadSchema.LinkVisited = True

        Catch ex As Exception
            MessageBox.Show("Cannot download file. Please go yourself to: " & SchemaDefault)
        End Try

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The default shown here is also what StartConversion uses whenever this box does not name
        ' an existing file.
        TextBox3.Text = "[Default: " & SchemaDefault & "]"
    End Sub

    Private Sub LinkLabel3_Click(sender As Object, e As EventArgs) Handles LinkLabel3.Click
        Try
            System.Diagnostics.Process.Start("explorer.exe", URLCONTACT)
        Catch ex As Exception
            MessageBox.Show("No Browser available. Please go yourself to: " & URLCONTACT)

        End Try
    End Sub
End Class
