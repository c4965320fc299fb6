''' <summary>
''' A dialog that fills a list with quotations read from one or two RSS feeds and returns the chosen
''' text through strHTML along with an OK result. Load creates the list and reads the first feed;
''' Reload clears the list and reads whichever feeds are ticked, appending in order. A double-click,
''' OK or Random sets strHTML before setting DialogResult to OK, and Escape or Cancel closes with
''' Cancel. Each feed parser streams the XML, skipping ahead to a fixed marker and then collecting
''' text nodes by position.
''' </summary>
Public Class Quotations
    ''' <summary>
    ''' Holds the selected quote text and is only set just before DialogResult becomes OK.
    ''' </summary>
    Public strHTML As String
    Private lstQuotes As myListBox

    Private Sub Quotations_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub Quotations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The guard ensures only one list is created and added to the form.
        If lstQuotes Is Nothing Then
            lstQuotes = New myListBox

            With lstQuotes
                .Visible = True
                .Dock = DockStyle.Top
                .Height = 350
                .HorizontalScrollbar = False
                .Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

                AddHandler .DoubleClick, AddressOf lstQuotes_DoubleClick
            End With

            Me.Controls.Add(lstQuotes)

            GetPageAsXMLFromQuotationspage("http://www.quotationspage.com/data/qotd.rss")

        End If
    End Sub

    Private Sub lstQuotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A double-click with no item selected leaves the dialog open.
        If lstQuotes.SelectedItem Is Nothing Then Exit Sub
        Me.strHTML = lstQuotes.SelectedItem.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub GetPageAsXMLFromQuotationspage(ByVal address As String)

        ' The reader's constructor does not connect; network or XML errors surface on the first
        ' Read inside the Try below.
        Dim reader As New System.Xml.XmlTextReader(address)
        Dim strQuote As String = String.Empty
        Dim strQuoteNew As String = String.Empty
        Dim i As Integer
        reader.WhitespaceHandling = System.Xml.WhitespaceHandling.Significant
        ' With no resolver, external DTDs and entities referenced by the feed are not fetched.
        reader.XmlResolver = Nothing


        Try
            Do While reader.Read()
                ' If the marker text never appears, this loop reads to the end and the second loop
                ' adds nothing.
                If reader.Value.StartsWith("This is an XML content feed.") Then
                    Exit Do
                End If


            Loop



            Do While reader.Read()

                ' Element nodes with these names are skipped, along with their end tags, since the
                ' name check applies to both; text nodes have an empty name and fall through to
                ' the depth test.
                If reader.Name.StartsWith("title") Then
                    GoTo nextl
                ElseIf reader.Name.StartsWith("guid") Then
                    GoTo nextl
                ElseIf reader.Name.StartsWith("pubDate") Then
                    GoTo nextl
                ElseIf reader.Name.StartsWith("link") Then
                    GoTo nextl
                ElseIf reader.Name.StartsWith("description") Then
                    GoTo nextl
                End If

                ' A text node at depth 3 or 4 that opens with a double quote is taken as a
                ' quotation; any other text there is remembered as the attribution for the next
                ' quotation.
                If reader.Depth = 3 Or reader.Depth = 4 Then
                    If reader.Value.StartsWith("""") Then
                        'ITEM
                        strQuoteNew = reader.Value

                        ' The leading quote mark is dropped and the text is cut before the link
                        ' markup; with the marker at index 12, characters 1 through 8 are kept. If
                        ' the marker is missing, the negative length throws, the message box
                        ' shows, and parsing stops.
                        strQuoteNew = strQuoteNew.Substring(1, strQuoteNew.IndexOf("<p><a href") - 4)
                        ' This gives "quote - attribution", using the text saved by the Else
                        ' branch.
                        strQuote = strQuoteNew + " - " + strQuote
                        lstQuotes.Items.Add(strQuote)
                        ' A fixed number of nodes is skipped after each quotation.
                        For i = 1 To 12
                            reader.Read()
                        Next
                    Else
                        strQuote = reader.Value
                    End If


                End If

nextl:
            Loop

        Catch ex As Exception
            MsgBox("Unable to get Quotations from the website", MsgBoxStyle.Critical)
        Finally
            reader.Close()
        End Try

    End Sub

    Private Sub GetPageAsXMLFromAllGreatQuotes(ByVal address As String)

        Dim reader As New System.Xml.XmlTextReader(address)
        Dim strQuote As String = String.Empty
        Dim y As Integer
        reader.WhitespaceHandling = System.Xml.WhitespaceHandling.Significant
        reader.XmlResolver = Nothing


        Try
            Do While reader.Read()
                If reader.Value.StartsWith("Funny Quotes") Then
                    reader.Read()
                    reader.Read()

                    Exit Do
                End If


            Loop

            Do While reader.Read()

                ' A double dash becomes a single dash and quote marks are removed, so the text He
                ' said "hi" -- me becomes He said hi - me.
                strQuote = reader.Value.Replace("--", "-")
                strQuote = strQuote.Replace("""", "")
                ' Blank or one-character text nodes are not added.
                If strQuote.Trim.Length > 1 Then
                    lstQuotes.Items.Add(strQuote)
                End If

                For y = 1 To 13
                    reader.Read()
                Next
            Loop


        Catch ex As Exception
            MsgBox("Unable to get Quotations from the website", MsgBoxStyle.Critical)
        Finally
            reader.Close()
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If lstQuotes.SelectedItems.Count = 0 Then
            ' If nothing is selected, a random item is picked instead; with an empty list the
            ' dialog stays open.
            Call btnRandom_Click(sender, e)
        Else
            strHTML = lstQuotes.SelectedItem.ToString
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub btnAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim about As New frmAbout
        about.ShowDialog()
    End Sub

    Private Sub btnRandom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRandom.Click
        Dim rndGen As New Random
        Dim Count As Integer
        Try

            Count = lstQuotes.Items.Count
            If Count <= 0 Then Exit Sub
            Randomize()
            ' The upper bound is exclusive, so five items give an index from 0 to 4.
            lstQuotes.SelectedIndex = rndGen.Next(0, Count)
            strHTML = lstQuotes.SelectedItem.ToString
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReload.Click
        Me.Cursor = Cursors.WaitCursor
        ' The list is cleared first, so ticking both feeds shows the first feed's quotes followed
        ' by the second's.
        lstQuotes.Items.Clear()
        If chkQotd.Checked Then
            GetPageAsXMLFromQuotationspage("http://www.quotationspage.com/data/qotd.rss")
        End If
        If chkAllGreatQuotes.Checked Then
            GetPageAsXMLFromAllGreatQuotes("http://feeds.feedburner.com/AllGreatQuotes")
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
