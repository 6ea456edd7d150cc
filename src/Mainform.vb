' Reads a tab-delimited file of SNPs and traits, asks PubMed how many articles match the user's
' query combined with each trait, and shows the counts. The button handlers set the file path and
' the query, and the read handler fills snpColumn and traitColumn. It then starts a background
' task that may probe PubMed and test an API key before gotosearch runs one search per row. The
' form's fields carry state between these steps: my_apikey and PubMed_Needkeycheck decide whether
' searches carry a key, and the two retry counters are reset at the start of each run.
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO



Public Class Mainform
    ''' <summary>
    ''' Set by the upload dialog and cleared by the clear button; the read handler opens whatever
    ''' path it holds.
    ''' </summary>
    Dim selectedCsvFile As String
    ''' <summary>
    ''' Holds the trait text from the seventh field (index 6) of each row; gotosearch pairs entry i
    ''' with the query to form search i.
    ''' </summary>
    Dim traitColumn As List(Of String) = New List(Of String)()
    Dim snpColumn As List(Of String) = New List(Of String)()

    ''' <summary>
    ''' Gets one entry per successful search, in row order, as the digits from the response or -1
    ''' when the response has no Count element.
    ''' </summary>
    Dim snpcountValue As List(Of String) = New List(Of String)()

    '使用PubMed的API密钥
    Dim my_apikey As String
    ''' <summary>
    ''' True only when a non-empty key was entered; it decides whether the key is validated and
    ''' whether searches add api_key.
    ''' </summary>
    Dim PubMed_Needkeycheck As Boolean = False
    '用于检验连接情况
    Dim PubMed_Checkint As Integer = 0
    '用于检验密钥情况
    Dim ApiKey_Checkint As Integer = 0
    ''' <summary>
    ''' Base address used only for key validation, while ApiUrl is the base for every search.
    ''' </summary>
    Private ReadOnly PubmedApiUrl As String = ConfigurationManager.AppSettings("PubmedApiUrl")
    Private ReadOnly ApiUrl As String = ConfigurationManager.AppSettings("ApiUrl")
    Dim query As String
    ''' <summary>
    ''' Created once with the form, so repeated runs reuse the same progress and result windows.
    ''' </summary>
    Dim loading As New loadingbar
    Dim resultform As New resultform
    
    
    ''' <summary>
    ''' Cancelling the dialog leaves the previous path and button states unchanged.
    ''' </summary>
    Private Sub upload_button_Click(sender As Object, e As EventArgs) Handles upload_button.Click
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.Title = "Select Csv File"
        openFileDialog.InitialDirectory = "C:\"
        openFileDialog.Filter = "CSV Files (*.csv)|*.csv|All files (*.*)|*.*"

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            selectedCsvFile = openFileDialog.FileName
            output_textbox.Text = $"Selected:{selectedCsvFile},Ready to read"
            clear_Button.Enabled = True
            Readout_Button.Enabled = True
        End If
    End Sub

    Private Sub clear_Button_Click(sender As Object, e As EventArgs) Handles clear_Button.Click
        selectedCsvFile = Nothing
        clear_Button.Enabled = False
        Readout_Button.Enabled = False
        ' Runs the reset text update on the UI thread.
        Me.Invoke(Sub()

                      output_textbox.Text = "Department of Dental Research, Example Medical College" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "Please upload the PhenoScanner processed csv on the left..." & vbCrLf
                  End Sub)
    End Sub

    Private Sub Query_Button_Click(sender As Object, e As EventArgs) Handles Query_Button.Click
        ' InputBox returns an empty string on cancel, and gotosearch reads the text box, not this
        ' field.
        query = InputBox("Enter your search items.", "message")
        query_TextBox.Text = query
        ' The placeholder text doubles as the "no query" marker that the read handler tests for.
        If query.Trim() = "" Then
            query_TextBox.Text = "Waiting for query...."
        End If

    End Sub

    Private Async Sub Readout_Button_Click(sender As Object, e As EventArgs) Handles Readout_Button.Click

        ' Only this exact placeholder blocks a run, so any other text in the box is used as the
        ' query.
        If Me.query_TextBox.Text <> "Waiting for query...." Then
            '清除已有的
            traitColumn.Clear()
            snpColumn.Clear()

            ' Fields are split on tabs; rows with fewer than seven fields are skipped, and the
            ' header is recognised by the literal values "snp" and "trait".
            Using parser As New TextFieldParser(selectedCsvFile)
                parser.TextFieldType = FieldType.Delimited
                parser.SetDelimiters(vbTab)

                While Not parser.EndOfData
                    Dim fields As String() = parser.ReadFields()
                    If fields.Length >= 7 Then
                        If fields(0).Trim() <> "snp" Then
                            snpColumn.Add(fields(0).Trim())
                        End If
                        If fields(6).Trim() <> "trait" Then
                            traitColumn.Add(fields(6).Trim())

                        End If
                    End If
                End While

                ' Only the trait count is checked, so a file whose rows all meet the seven-field
                ' rule but have no traits stops here.
                If traitColumn.Count() <> 0 Then

                    output_textbox.Text = $"{traitColumn.Count()} snps identified, begin to search from PubMed."

                    ' apikey_processing stores any non-empty key before it is checked, so later
                    ' runs reuse it without asking again. apiKey_False drops a rejected key.
                    If my_apikey = "" Then

                        Dim PubMed_apikey = InputBox("If you have the apikey of Pubmed, please fill in. If not, leave it blank", "message")
                        ' The task is started but not awaited, so the handler goes straight on to
                        ' show the loading form while the search runs on a pool thread; from there
                        ' every UI change goes through Me.Invoke.
                        Dim searchTask As New Task(Async Sub() Await apikey_processing(PubMed_apikey))
                        searchTask.Start()

                    Else

                        Dim apiKeyTask As New Task(Async Sub() Await apikey_processing(my_apikey))
                        apiKeyTask.Start()
                    End If
                Else
                    MsgBox("Error:No entries were identified")
                    Exit Sub
                End If
            End Using
            loading.Text = $"Currently processing to:1/{snpColumn.Count()}"
            ' The bar starts at 1 and gotosearch sets it to i + 1 after each row, so it reaches
            ' Maximum on the last row.
            loading.ProgressBar1.Maximum = snpColumn.Count()
            loading.ProgressBar1.Value = 1
            loading.Show()
            ' Stays disabled until an error path or a rejected key re-enables it.
            Readout_Button.Enabled = False
        Else
            MsgBox("Need to retrieve item!")
        End If


    End Sub

    Public Async Function apikey_processing(apikey As String) As Task
        ' Resetting both counters gives each run its own budget of six attempts.
        PubMed_Checkint = 0
        ApiKey_Checkint = 0
        Me.Invoke(Sub()
                      output_textbox.Text = $"[{DateTime.Now.ToString("T")}]Ready to start"
                  End Sub)
        ' With no key the connection probe and key check are skipped and searching starts at once.
        If apikey = "" Then
            PubMed_Needkeycheck = False
            Await gotosearch()
        Else
            my_apikey = apikey
            PubMed_Needkeycheck = True
            Await start_search()

        End If

    End Function

    Public Async Function start_search() As Task
        Await CheckPubMedConnection()

    End Function
    ''' <summary>
    ''' Probes PubMed with a blocking request limited to 2 seconds; GetResponse raises WebException
    ''' on timeout, network failure or an error status, and each of these counts as a failed
    ''' attempt.
    ''' </summary>
    Private Async Function CheckPubMedConnection() As Task
        Dim apiUrl As String = ConfigurationManager.AppSettings("CheckPubMedConnection.apiUrl")
        Dim requestTimeout As Integer = 2000

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(apiUrl), HttpWebRequest)
        request.Timeout = requestTimeout
        Try
            Dim response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
            response.Close()

            ' Without a key the search starts directly; with one, the key check decides whether it
            ' starts.
            Select Case PubMed_Needkeycheck
                Case False
                    apiKey_True()
                Case True

                    Me.Invoke(Sub()
                                  output_textbox.Text &= $"{vbCrLf}[{DateTime.Now.ToString("T")}]Is preparing to check if the Key is correct...."
                              End Sub)
                    CheckPubMedApikey(my_apikey)

            End Select

        Catch ex As WebException
            PubMed_Checkint += 1
            If PubMed_Checkint > 5 Then
                Me.Invoke(Sub()
                              output_textbox.Text &= $"{vbCrLf}[{DateTime.Now.ToString("T")}]Error: Unable to connect to PubMed"
                          End Sub)
                MsgBox("Error: Unable to connect to PubMed")
                Me.Invoke(Sub() Readout_Button.Enabled = True)
            Else
                Me.Invoke(Sub()
                              output_textbox.Text &= $"{vbCrLf}[{DateTime.Now.ToString("T")}]Unable to connect to PubMed,try again:{PubMed_Checkint}/5"
                          End Sub)
                ' After a 2-second pause the probe calls itself again, so the counter rises across
                ' the chain of calls until it passes 5.
                Threading.Thread.Sleep(2000)
                CheckPubMedConnection()


            End If

        End Try
    End Function

    Private Async Sub CheckPubMedApikey(apiKey As String)

        Await ValidateApiKey(apiKey)

    End Sub

    ''' <summary>
    ''' The key counts as rejected only when the body contains the literal invalid-key message; any
    ''' other reply, whatever its status, counts as a pass and starts the search through
    ''' apiKey_True.
    ''' </summary>
    Private Async Function ValidateApiKey(apiKey As String) As Task(Of Boolean)
        Using client As New HttpClient()
            Dim url As String = $"{PubmedApiUrl}?db=pubmed&api_key={apiKey}"
            Dim apiTimeout As Integer = 5000

            client.Timeout = TimeSpan.FromMilliseconds(apiTimeout)

            Try
                Dim response As HttpResponseMessage = Await client.GetAsync(url)
                Dim responseContent As String = Await response.Content.ReadAsStringAsync()

                If responseContent.Contains("""error"":""API key invalid""") Then
                    Me.Invoke(Sub()
                                  output_textbox.Text &= $"{vbCrLf}[{Now.ToString("T")}]Error: Incorrect apikey"
                              End Sub)
                    Me.Invoke(Sub() apiKey_False())
                    Return False
                Else
                    Me.Invoke(Sub()
                                  output_textbox.Text &= $"{vbCrLf}[{Now.ToString("T")}]APIKEY审查通过"
                              End Sub)
                    Me.Invoke(Sub() apiKey_True())
                    Return True
                End If
            Catch ex As Exception When TypeOf ex Is TaskCanceledException OrElse TypeOf ex Is HttpRequestException
                ' Timeouts from client.Timeout and network errors are retried here. They use their own
                ' counter with the same limit of six attempts.
                ApiKey_Checkint += 1
                If ApiKey_Checkint > 5 Then
                    Me.Invoke(Sub()
                                  output_textbox.Text &= $"{vbCrLf}{DateTime.Now.ToString("T")}Error: Unable to connect to PubMed"
                              End Sub)
                    MsgBox("Error: Unable to connect to PubMed")
                    Me.Invoke(Sub() Readout_Button.Enabled = True)
                    Return False
                Else
                    Me.Invoke(Sub()
                                  output_textbox.Text &= $"{vbCrLf}{DateTime.Now.ToString("T")}Unable to connect to PubMed,try again:{ApiKey_Checkint}/5"
                              End Sub)
                    Threading.Thread.Sleep(2000)
                    ' The False returned here does not decide the outcome; the retried call
                    ' decides whether apiKey_True or apiKey_False runs.
                    Recheck_ValidateApiKey(apiKey)
                    Return False
                End If

            End Try
        End Using
    End Function

    Public Async Sub Recheck_ValidateApiKey(apiKey As String)
        Await ValidateApiKey(apiKey)
    End Sub


    ''' <summary>
    ''' Clearing my_apikey makes the next read prompt for a key again instead of reusing the
    ''' rejected one.
    ''' </summary>
    Public Async Sub apiKey_False()
        ' Invalid API key
        MsgBox("Error: Incorrect apikey")
        my_apikey = ""
        Me.Invoke(Sub()
                      Readout_Button.Enabled = True
                  End Sub)

    End Sub

    Public Async Sub apiKey_True()
        Await gotosearch()
    End Sub

    ''' <summary>
    ''' Runs one PubMed search per row and collects the count from each. For query "periodontitis"
    ''' and trait "Body mass index", EscapeDataString turns the term into
    ''' periodontitis%20AND%20Body%20mass%20index.
    ''' </summary>
    Public Async Function gotosearch() As Task


        snpcountValue.Clear()
        For i = 0 To snpColumn.Count - 1

            Using client As New HttpClient()
                Dim PubmedSearchurl As String
                Select Case PubMed_Needkeycheck
                    Case False
                        PubmedSearchurl = $"{ApiUrl}?db=pubmed&term={Uri.EscapeDataString($"{Me.query_TextBox.Text} AND {traitColumn(i)}")}"
                    Case True
                        PubmedSearchurl = $"{ApiUrl}?db=pubmed&api_key={my_apikey}&term={Uri.EscapeDataString($"{Me.query_TextBox.Text} AND {traitColumn(i)}")}"
                End Select

                ' About 10,000 seconds, so a single slow request is very unlikely to time out.
                Dim apiTimeout As Integer = 9999999
                client.Timeout = TimeSpan.FromMilliseconds(apiTimeout)

                ' Up to 999 attempts, 10 seconds apart; only HttpRequestException is caught, and
                ' any response, including an error status, ends the loop.
                Dim maxRetries As Integer = 999
                Dim retryDelay As Integer = 10000

                Dim success As Boolean = False
                Dim response As HttpResponseMessage = Nothing

                For retry As Integer = 1 To maxRetries
                    Try

                        response = Await client.SendAsync(New HttpRequestMessage(HttpMethod.Get, PubmedSearchurl))


                        success = True
                        Exit For
                    Catch ex As HttpRequestException

                    End Try

                    ' Reached only after a failed attempt, because a success leaves the loop
                    ' before the pause.
                    Threading.Thread.Sleep(retryDelay)
                Next

                ' When every attempt fails, nothing is added for this row, so snpcountValue can
                ' end up shorter than snpColumn.
                If success Then
                    Dim responseBody As String = Await response.Content.ReadAsStringAsync()

                    ' Regex.Match returns the first Count element in the body.
                    Dim countPattern As String = "<Count>(\d+)</Count>"
                    Dim countMatch As Match = Regex.Match(responseBody, countPattern)

                    If countMatch.Success Then
                        Dim countValue As String = countMatch.Groups(1).Value

                        snpcountValue.Add(countValue)
                        Me.Invoke(Sub()
                                      output_textbox.Text &= $"{vbCrLf}[{DateTime.Now.ToString("T")}]Count value: {countValue}"
                                  End Sub)

                    Else
                        Me.Invoke(Sub()
                                      output_textbox.Text &= $"{vbCrLf}[{DateTime.Now.ToString("T")}]Count value not found."
                                  End Sub)
                        ' The integer -1 is stored as the string "-1" in the list, marking a
                        ' response without a count.
                        snpcountValue.Add(-1)
                    End If
                End If

            End Using
            Threading.Thread.Sleep(100)

            Me.Invoke(Sub()
                          loading.ProgressBar1.Value = 1 + i
                      End Sub)

            Me.Invoke(Sub()
                          loading.Text = $"Currently processing to:{loading.ProgressBar1.Value}/{snpColumn.Count()}"
                      End Sub)
        Next

        ' Zero entries means no search got a response, because a response without a count still
        ' adds -1.
        If snpcountValue.Count = 0 Then
            MsgBox("All SNP characteristics were not associated with the target or had no relevant literature")
        Else
            ' One count per line, in the same order as the rows that produced them.
            Dim resultString As String = String.Join(Environment.NewLine, snpcountValue)


            Me.Invoke(Sub()
                          resultform.Show()
                          resultform.TopMost = True
                          resultform.TextBox1.Text = resultString
                      End Sub)

        End If

        ' Hides the progress form rather than closing it, so the next run can show it again.
        Me.Invoke(Sub()
                      loading.Visible = False
                  End Sub)


    End Function

End Class
