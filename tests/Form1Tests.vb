Imports BMEcatConverterWinGUI

' Needs a display: the README's test command runs under xvfb-run.
Public Class Form1Tests

    Private Shared Function Find(Form As Form, Name As String) As Control
        Return Form.Controls.Find(Name, True).Single()
    End Function

    ' Clicks Start Conversion and pumps events until the run has ended; returns the log box text.
    Private Shared Function Run(Form As Form, SchemaFile As String) As String
        Find(Form, "TextBox3").Text = SchemaFile
        CType(Find(Form, "btStartConversion"), Button).PerformClick()
        Dim until = DateTime.Now.AddSeconds(60)
        While Not Find(Form, "rtbLog").Text.Contains("validation_finished") AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return Find(Form, "rtbLog").Text
    End Function

    <Fact>
    Public Sub StartConversionConvertsValidatesAndFreesTheButton()
        Dim dir = ConverterTests.NewDir()
        Using form As New Form1
            form.Show()
            Find(form, "TextBox1").Text = ConverterTests.Template
            Find(form, "TextBox2").Text = dir

            Dim log = Run(form, ConverterTests.Schema)
            Assert.Contains("Validation OK. No errors in this document.", log)
            Assert.True(File.Exists(Path.Combine(dir, "out.xml")))
            Assert.Equal(Path.Combine(dir, "out.xml").Replace("/", "\"), Find(form, "LinkLabel1").Text.Replace("/", "\"))
            Assert.True(Find(form, "btStartConversion").Enabled)

            ' A schema that is not an XSD ends the run too, and the next run logs each line once.
            log = Run(form, ConverterTests.Template)
            Assert.Contains("Error while validating file.", log)
            Assert.Equal(1, log.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.Trim() = "validation_finished"))
            Assert.True(Find(form, "btStartConversion").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CancelledDialogLeavesTheBoxAsItWas()
        Using form As New Form1
            form.Show()
            Find(form, "TextBox2").Text = ConverterTests.NewDir()
            Dim before = {Find(form, "TextBox2").Text, Find(form, "TextBox3").Text}
            ' Closes the dialog, as its Cancel button does, once its modal loop runs.
            Using timer As New Timer With {.Interval = 500}
                AddHandler timer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList().ForEach(Sub(f) f.Close())
                timer.Start()
                CType(Find(form, "Button3"), Button).PerformClick()
                CType(Find(form, "Button4"), Button).PerformClick()
            End Using
            Assert.Equal(before, {Find(form, "TextBox2").Text, Find(form, "TextBox3").Text})
        End Using
    End Sub

End Class
