' Drives the Quotations dialog as the example shows it, with the feed stand-in of stubs/ as proxy.

Public Class QuotationsTests
    ''' <summary>
    ''' Items the dialog is expected to list from each feed, in feed order; the feed files written
    ''' in StartFeeds carry the same quotes and authors.
    ''' </summary>
    Private Shared ReadOnly Qotd As String() = {"First quote - Author One", "Second quote - Author Two"}
    Private Shared ReadOnly AllGreat As String() = {"Third quote - Author Three", "Fourth quote - Author Four"}
    ''' <summary>
    ''' As a Shared ReadOnly field, this is set once for the class, so one feed server serves every
    ''' test.
    ''' </summary>
    Private Shared ReadOnly FeedsPort As Integer = StartFeeds()
    ''' <summary>
    ''' Per test instance, this holds the joined control texts of each other form that Run answered,
    ''' so tests can count message boxes and check their text.
    ''' </summary>
    Private ReadOnly Boxes As New List(Of String)

    Public Sub New()
        ' The proxy is process-wide, so every web request the dialog makes goes to the local feed
        ' server; this also undoes the unused-port proxy set by the offline test.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", FeedsPort)
    End Sub

    ''' <summary>
    ''' Binding to port 0 lets the system pick a free port; stopping the probe releases it, so the
    ''' feed server can take it, or nothing listens there.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>
    ''' Each temp file holds one quote per line, with the quote and author split by a tab; the
    ''' half-second sleep gives the listener time to start before the first request.
    ''' </summary>
    Private Shared Function StartFeeds() As Integer
        Dim qotdFile = Path.GetTempFileName(), allGreatFile = Path.GetTempFileName()
        File.WriteAllText(qotdFile, "First quote." & vbTab & "Author One" & vbLf & "Second quote." & vbTab & "Author Two" & vbLf)
        File.WriteAllText(allGreatFile, "Third quote" & vbTab & "Author Three" & vbLf & "Fourth quote" & vbTab & "Author Four" & vbLf)
        Dim port = FreePort()
        ' As a background thread, the never-ending accept loop does not keep the test process
        ' alive.
        Dim server As New Threading.Thread(Sub() feeds.FeedProxy.Main({port.ToString, qotdFile, allGreatFile})) With {.IsBackground = True}
        server.Start()
        Threading.Thread.Sleep(500)
        Return port
    End Function

    ' Shows the dialog, runs act once it is up, answers any box it opens with that box's first button.
    Private Function Run(ByVal act As Action(Of Quotations)) As Quotations
        Dim dialog As New Quotations
        ' This is a Forms timer, so its ticks run on the UI thread inside ShowDialog's message
        ' loop, which also serves any nested message box.
        Dim answer As New Timer With {.Interval = 200, .Enabled = True}
        Dim started = Environment.TickCount
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Environment.TickCount - started > 10000 Then
                                            ' A job that never ends its forms fails the test instead of hanging it.
                                            box.DialogResult = DialogResult.Abort
                                        ElseIf box IsNot dialog AndAlso box.Visible Then
                                            ' The box's control texts are joined in control order,
                                            ' for example a label's text followed by " &Ok".
                                            Boxes.Add(String.Join(" ", box.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                            ' A box opened with ShowDialog blocks the dialog's
                                            ' code; clicking its first button closes it, so that
                                            ' code can go on.
                                            box.Controls.OfType(Of Button).First().PerformClick()
                                        End If
                                    Next
                                End Sub
        ' Shown fires after Load, so the list is already filled when act runs.
        AddHandler dialog.Shown, Sub()
                                       act(dialog)
                                   End Sub
        ' This blocks until some DialogResult is set, by act, by a button or by the timeout.
        dialog.ShowDialog()
        answer.Dispose()
        Return dialog
    End Function

    Private Shared Sub Click(ByVal dialog As Form, ByVal name As String)
        ' A name missing from the top-level controls gives Nothing here, and the click then
        ' throws.
        CType(dialog.Controls(name), Button).PerformClick()
    End Sub

    Private Shared Function List(ByVal dialog As Form) As myListBox
        ' Single fails unless the dialog holds exactly one myListBox.
        Return dialog.Controls.OfType(Of myListBox).Single()
    End Function

    <Fact>
    Public Sub Opening_shows_the_buttons_and_lists_the_Qotd_quotes_in_feed_order()
        Dim shown As String() = Nothing
        Run(Sub(d)
                shown = List(d).Items.Cast(Of String).ToArray()
                Click(d, "btnCancel")
            End Sub)
        Assert.Equal(Qotd, shown)
        ' A dialog that is never shown is enough to look its buttons up by name.
        Dim dialog As New Quotations
        Assert.All({"btnOk", "btnReload", "btnRandom", "btnAbout", "btnCancel"}, Sub(name) Assert.IsType(Of Button)(dialog.Controls(name)))
    End Sub

    <Fact>
    Public Sub Cancel_ends_the_dialog_with_Cancel()
        Assert.Equal(DialogResult.Cancel, Run(Sub(d) Click(d, "btnCancel")).DialogResult)
    End Sub

    <Fact>
    Public Sub Escape_ends_the_dialog_with_Cancel()
        ' The key comes up in the list, as with a real key press, so it has to pass the form's key preview.
        Dim keyUp = Message.Create(IntPtr.Zero, &H101, New IntPtr(Keys.Escape), IntPtr.Zero)
        ' ProcessKeyMessage is not public, so reflection calls it on the list; &H101 is the key-up
        ' message.
        Dim dialog = Run(Sub(d) GetType(Control).GetMethod("ProcessKeyMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(List(d), {keyUp}))
        Assert.Equal(DialogResult.Cancel, dialog.DialogResult)
    End Sub

    <Fact>
    Public Sub Reload_lists_the_checked_feeds_Qotd_first_without_duplicates()
        Dim onlyAllGreat As String() = Nothing, both As String() = Nothing
        Run(Sub(d)
                CType(d.Controls("chkQotd"), CheckBox).Checked = False
                CType(d.Controls("chkAllGreatQuotes"), CheckBox).Checked = True
                ' With only chkAllGreatQuotes checked, the list should hold just the AllGreat
                ' items.
                Click(d, "btnReload")
                onlyAllGreat = List(d).Items.Cast(Of String).ToArray()
                CType(d.Controls("chkQotd"), CheckBox).Checked = True
                Click(d, "btnReload")
                ' Reloading a second time with both boxes checked shows whether items get added
                ' twice.
                Click(d, "btnReload")
                both = List(d).Items.Cast(Of String).ToArray()
                Click(d, "btnCancel")
            End Sub)
        Assert.Equal(AllGreat, onlyAllGreat)
        Assert.Equal(Qotd.Concat(AllGreat), both)
    End Sub

    <Fact>
    Public Sub Double_click_and_Ok_hand_back_the_selected_item_and_double_click_on_none_keeps_the_dialog_open()
        ' Calling OnDoubleClick raises DoubleClick without a mouse.
        Dim doubleClick = GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim doubleClicked = Run(Sub(d)
                                    List(d).SelectedIndex = 1
                                    doubleClick.Invoke(List(d), {EventArgs.Empty})
                                End Sub)
        ' The value starts at Abort, so None can only come from the dialog.
        Dim onNone = DialogResult.Abort
        Run(Sub(d)
                doubleClick.Invoke(List(d), {EventArgs.Empty})
                onNone = d.DialogResult
                Click(d, "btnCancel")
            End Sub)
        ' None means the double-click with nothing selected left the dialog open.
        Assert.Equal(DialogResult.None, onNone)
        Dim okClicked = Run(Sub(d)
                                List(d).SelectedIndex = 1
                                Click(d, "btnOk")
                            End Sub)
        For Each dialog In {doubleClicked, okClicked}
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            ' Item 1 is the one selected in both runs, so strHTML must be that item's text.
            Assert.Equal(Qotd(1), dialog.strHTML)
        Next
    End Sub

    <Fact>
    Public Sub Random_Quote_and_Ok_with_nothing_selected_hand_back_a_listed_item()
        For Each button In {"btnRandom", "btnOk"}
            Dim dialog = Run(Sub(d) Click(d, button))
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            ' Only Qotd items count, since those are what the dialog lists on opening.
            Assert.Contains(dialog.strHTML, Qotd)
        Next
    End Sub

    <Fact>
    Public Sub Without_the_feeds_a_message_shows_and_Random_Quote_leaves_the_dialog_open()
        ' No server listens on this fresh port, so every feed request fails.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", FreePort())
        Dim count = -1, afterRandom = DialogResult.Abort
        Run(Sub(d)
                count = List(d).Items.Count
                Click(d, "btnRandom")
                afterRandom = d.DialogResult
                Click(d, "btnCancel")
            End Sub)
        ' Exactly one box should open: the failure message, which Run answers.
        Assert.Single(Boxes)
        Assert.Equal(0, count)
        Assert.Equal(DialogResult.None, afterRandom)
    End Sub

    <Fact>
    Public Sub About_shows_name_and_version_and_Ok_closes_it_only()
        Dim stillOpen = False
        Run(Sub(d)
                Click(d, "btnAbout")
                stillOpen = d.Visible AndAlso d.DialogResult = DialogResult.None
                Click(d, "btnCancel")
            End Sub)
        ' The About box's label shows the title and version, and its Ok button adds " &Ok" to the
        ' joined texts.
        Assert.Equal("qotd" & vbCrLf & "Version " & GetType(Quotations).Assembly.GetName().Version.ToString & " &Ok", Assert.Single(Boxes))
        Assert.True(stillOpen)
    End Sub
End Class
