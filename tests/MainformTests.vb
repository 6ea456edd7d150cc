''' <summary>
''' Each test opens a real Mainform and presses its buttons. The dialogs are answered as a user would:
''' a Windows Forms timer, started before the click, finds the dialog among the open forms and presses its buttons.
''' </summary>
Public Class MainformTests
    Implements IDisposable

    Private ReadOnly form As New Mainform()
    Private ReadOnly export As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "export.txt")
    ' "periodontitis AND trait" in the stand-in's articles.txt, for Body mass index, Type 2 diabetes, Height and
    ' Crohn's disease & ulcerative colitis. The export's row with four fields holds no trait.
    Private ReadOnly expectedCounts As String = $"1{Environment.NewLine}2{Environment.NewLine}0{Environment.NewLine}1"
    ' Set when Read out is enabled from a thread other than the form's.
    Private enabledOffTheUiThread As Boolean

    Shared Sub New()
        ' Keeps xunit's own context, which fails a test on an exception that an Async Sub handler throws.
        WindowsFormsSynchronizationContext.AutoInstall = False
    End Sub

    Public Sub New()
        form.Show()
        AddHandler form.Readout_Button.EnabledChanged, Sub() enabledOffTheUiThread = enabledOffTheUiThread OrElse form.InvokeRequired
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each openForm In Application.OpenForms.Cast(Of Form)().ToList()
            openForm.Dispose()
        Next
    End Sub

    Private Function WhenDialogOpens(answer As Action(Of Form)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   If dialog IsNot Nothing Then
                                       timer.Stop()
                                       answer(dialog)
                                   End If
                               End Sub
        timer.Start()
        Return timer
    End Function

    Private Shared Function ControlsOf(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(ControlsOf(c)))
    End Function

    ' Types the text into the dialog's text box (InputBox) or file-name box (Mono's file dialog) and presses OK.
    Private Sub Answer(text As String)
        WhenDialogOpens(Sub(dialog)
                            Dim box = ControlsOf(dialog).FirstOrDefault(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                            box.Text = text
                            dialog.AcceptButton.PerformClick()
                        End Sub)
    End Sub

    ' Presses the button and returns the text of the message box that follows, after pressing its OK.
    Private Function MessageAfter(button As Button) As String
        Dim message As String = Nothing
        ' Mono's message box draws its text itself; its accessibility property UIAMessage holds it.
        WhenDialogOpens(Sub(dialog)
                            message = dialog.GetType().GetProperty("UIAMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
                            dialog.AcceptButton.PerformClick()
                        End Sub)
        button.PerformClick()
        WaitFor(Function() message IsNot Nothing)
        Return message
    End Function

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim watch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.Elapsed.TotalSeconds < 60
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(condition())
    End Sub

    Private Sub Upload(file As String)
        Answer(file)
        form.upload_button.PerformClick()
    End Sub

    Private Sub Query(term As String)
        Answer(term)
        form.Query_Button.PerformClick()
    End Sub

    Private Function ResultText() As String
        Dim results = Application.OpenForms.OfType(Of resultform)().FirstOrDefault(Function(f) f.Visible)
        Return results?.TextBox1.Text
    End Function

    ' Runs the body with the PubMed stand-in started on the port that this test's config points the program at.
    Private Shared Sub WithPubMedStub(body As Action(Of Process))
        Dim port = New Uri(ConfigurationManager.AppSettings("ApiUrl")).Port
        Dim stub = Process.Start(New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PubMedStub.exe")}"" {port}") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        stub.StandardOutput.ReadLine()
        Try
            body(stub)
        Finally
            If Not stub.HasExited Then stub.Kill()
            stub.WaitForExit()
        End Try
    End Sub

    ' Uploads the export, enters the query and readies the answer to the key InputBox that Read out opens.
    Private Sub PrepareReadOut(key As String)
        Upload(export)
        Query("periodontitis")
        Answer(key)
    End Sub

    ' Presses Read out and returns the counts that the result window shows.
    Private Function CountsAfterReadOut() As String
        form.Readout_Button.PerformClick()
        WaitFor(Function() ResultText() <> "")
        Return ResultText()
    End Function

    <Fact>
    Public Sub Start_OpensTheMainWindowWithItsPicture()
        Assert.True(form.Visible)
        Assert.NotNull(form.PictureBox1.Image)
        Assert.False(form.Readout_Button.Enabled)
    End Sub

    <Fact>
    Public Sub Upload_SelectsTheFileAndEnablesReadOutAndClear()
        Upload(export)
        Assert.Equal($"Selected:{export},Ready to read", form.output_textbox.Text)
        Assert.True(form.Readout_Button.Enabled)
        Assert.True(form.clear_Button.Enabled)
    End Sub

    <Fact>
    Public Sub Clear_ForgetsTheFile()
        Upload(export)
        form.clear_Button.PerformClick()
        Assert.StartsWith("Department of Dental Research", form.output_textbox.Text)
        Assert.False(form.Readout_Button.Enabled)
        Assert.False(form.clear_Button.Enabled)
    End Sub

    <Fact>
    Public Sub Query_ShowsTheTermAndABlankEntryPutsThePlaceholderBack()
        Query("periodontitis")
        Assert.Equal("periodontitis", form.query_TextBox.Text)
        Query("  ")
        Assert.Equal("Waiting for query....", form.query_TextBox.Text)
    End Sub

    <Fact>
    Public Sub ReadOut_WithoutAQueryIsRefused()
        Upload(export)
        Assert.Equal("Need to retrieve item!", MessageAfter(form.Readout_Button))
    End Sub

    <Fact>
    Public Sub ReadOut_OfAFileWithNoTabDelimitedRowsIsRefusedAndStaysUsable()
        Upload(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "no-entries.csv"))
        Query("periodontitis")
        Assert.Equal("Error:No entries were identified", MessageAfter(form.Readout_Button))
        Application.DoEvents()
        Assert.True(form.Readout_Button.Enabled)
        Assert.Empty(Application.OpenForms.OfType(Of loadingbar)())
    End Sub

    <Fact>
    Public Sub ReadOut_WithoutAKeyShowsTheCountOfEachTrait()
        WithPubMedStub(Sub()
                           PrepareReadOut("")
                           Assert.Equal(expectedCounts, CountsAfterReadOut())
                           Assert.Contains("Count value: 2", form.output_textbox.Text)
                           Assert.Equal("Currently processing to:4/4", Application.OpenForms.OfType(Of loadingbar)().Single().Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub ReadOut_WithAKeyChecksItAndKeepsItForTheNextReadOut()
        WithPubMedStub(Sub()
                           PrepareReadOut("demo-key-0001")
                           Assert.Equal(expectedCounts, CountsAfterReadOut())
                           Assert.Contains("APIKEY审查通过", form.output_textbox.Text)

                           ' Two more read-outs after closing the result window: each checks the connection
                           ' again, none asks for the key, and the result window shows again.
                           Dim asked = False
                           For run = 1 To 2
                               Application.OpenForms.OfType(Of resultform)().Single().Close()
                               Upload(export)
                               Using timer = WhenDialogOpens(Sub(dialog)
                                                                 asked = True
                                                                 dialog.Close()
                                                             End Sub)
                                   Assert.Equal(expectedCounts, CountsAfterReadOut())
                               End Using
                           Next
                           Assert.False(asked)
                       End Sub)
    End Sub

    <Fact>
    Public Sub ReadOut_WithARejectedKeyReportsItAndAsksForAKeyAgain()
        WithPubMedStub(Sub()
                           PrepareReadOut("not-a-key")
                           Assert.Equal("Error: Incorrect apikey", MessageAfter(form.Readout_Button))
                           WaitFor(Function() form.Readout_Button.Enabled)
                           Answer("demo-key-0001")
                           Assert.Equal(expectedCounts, CountsAfterReadOut())
                       End Sub)
    End Sub

    <Fact>
    Public Sub ReadOut_WhenPubMedIsUnreachableGivesUpAfterSixTries()
        PrepareReadOut("demo-key-0001")
        Assert.Equal("Error: Unable to connect to PubMed", MessageAfter(form.Readout_Button))
        WaitFor(Function() form.Readout_Button.Enabled)
        Assert.False(enabledOffTheUiThread)
        Assert.Contains("try again:5/5", form.output_textbox.Text)
    End Sub

    <Fact>
    Public Sub ReadOut_WhenPubMedStopsDuringTheKeyCheckGivesUpAfterSixTries()
        WithPubMedStub(Sub(stub)
                           PrepareReadOut("demo-key-0001")
                           ' The stand-in stops once the connection check has passed, before the key check asks it.
                           AddHandler form.output_textbox.TextChanged, Sub()
                                                                         If form.output_textbox.Text.Contains("Is preparing to check") AndAlso Not stub.HasExited Then
                                                                             stub.Kill()
                                                                             stub.WaitForExit()
                                                                         End If
                                                                     End Sub
                           Assert.Equal("Error: Unable to connect to PubMed", MessageAfter(form.Readout_Button))
                           WaitFor(Function() form.Readout_Button.Enabled)
                           Assert.False(enabledOffTheUiThread)
                           Assert.Contains("try again:5/5", form.output_textbox.Text)
                       End Sub)
    End Sub

End Class
