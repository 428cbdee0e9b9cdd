Imports System.Reflection
Imports System.Threading

''' <summary>
''' Each test opens the program's window on a machine folder of its own, played by the WMI
''' stand-in, and clicks the window's controls.
''' </summary>
Public Class FormTests

    ''' <summary>Makes a machine with the spooler in the given state and the given printer lines.</summary>
    Private Shared Function MakeMachine(ByVal spooler As String, ByVal ParamArray printers() As String) As String
        ' A random folder under the temp directory gives each test a machine of its own, so no
        ' test's spool files or spooler state reach another. Creating the spool folder also
        ' creates the machine folder and its C tree, so the two text files below can be written
        ' straight into it.
        Dim machine As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(SpoolFolder(machine))
        File.WriteAllText(Path.Combine(machine, "spooler.txt"), spooler)
        File.WriteAllLines(Path.Combine(machine, "printers.txt"), printers)
        Return machine
    End Function

    Private Shared Function SpoolFolder(ByVal machine As String) As String
        Return Path.Combine(machine, "C", "Windows", "system32", "spool", "printers")
    End Function

    Private Shared Function OpenForm(ByVal machine As String) As testPrinterForm
        Environment.SetEnvironmentVariable("PQC_MACHINE", machine)
        Dim form As New testPrinterForm()
        form.Show()
        Return form
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        ' Passing True also searches nested containers. Indexing (0) throws when no control has
        ' that name, so a misspelt name fails the test instead of yielding Nothing.
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks a control as the user does, Labels included.</summary>
    Private Shared Sub Click(ByVal control As Control)
        ' OnClick is protected on Control, so it is reached through reflection. This raises Click
        ' on Labels too, which have no PerformClick.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>Clicks a button that shows a message box, closes the box and returns its text.</summary>
    Private Shared Function ClickForMessage(ByVal form As Form, ByVal button As Button) As String
        Dim message As String = Nothing
        ' PerformClick blocks while the modal box runs its own message loop, and this UI-thread
        ' timer ticks inside that loop every 100 ms. The first open form other than the test's
        ' window is taken as the box, and its text is read from its private msgbox_text field. The
        ' timer is stopped before Close so no later tick touches another form. If no box ever
        ' opens, the result stays Nothing.
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If box IsNot form Then
                        message = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                        closer.Stop()
                        box.Close()
                        Exit For
                    End If
                Next
            End Sub
        closer.Start()
        button.PerformClick()
        ' Runs only after PerformClick returns, which is once the box has been closed.
        closer.Dispose()
        Return message
    End Function

    Private Shared Function ListedNames(ByVal form As Form) As String()
        Dim list As ComboBox = Find(Of ComboBox)(form, "PrinterCB")
        ' GetItemText gives the text the combo box shows for each item, whatever the item's type,
        ' so the tests compare what the user sees.
        Return list.Items.Cast(Of Object)().Select(Function(item) list.GetItemText(item)).ToArray()
    End Function

    Private Shared Function SpoolJobs(ByVal machine As String) As String()
        ' PrintTestPage writes the printer's name into each job file, so sorting the contents
        ' gives one name per queued job whatever job numbers the files got.
        Return Directory.GetFiles(SpoolFolder(machine)).Select(Function(job) File.ReadAllText(job)).OrderBy(Function(name) name).ToArray()
    End Function

    <Fact>
    Public Sub ListsTheDefaultPrinterFirstAndLeavesOutTheXpsWriter()
        Using form = OpenForm(MakeMachine("Running", "Office Laser" & vbTab & "USB001", "Microsoft XPS Document Writer" & vbTab & "XPSPort:",
                                          "Front Desk" & vbTab & "LPT1:" & vbTab & "default", "Warehouse" & vbTab & "WSD-7f3a"))
            ' Input order is Office Laser, the document writer, Front Desk (default), Warehouse.
            ' The expected list puts the default first with " - Default", drops the document
            ' writer and keeps the rest in file order.
            Assert.Equal({"Front Desk - Default", "Office Laser", "Warehouse"}, ListedNames(form))
        End Using
    End Sub

    <Fact>
    Public Sub FixItEmptiesTheSpoolFolderAndRestartsTheSpooler()
        Dim machine As String = MakeMachine("Running", "Office Laser" & vbTab & "USB001" & vbTab & "default")
        File.WriteAllText(Path.Combine(SpoolFolder(machine), "00001.SPL"), "Office Laser")
        Using form = OpenForm(machine)
            Find(Of Button)(form, "FixIt").PerformClick()
            Assert.Empty(Directory.GetFiles(SpoolFolder(machine)))
            Assert.Equal("Running", File.ReadAllText(Path.Combine(machine, "spooler.txt")))
            Assert.Equal("Finished", Find(Of Label)(form, "CleanStep").Text)
            Assert.Equal(100, Find(Of ProgressBar)(form, "CleanProgress").Value)
            Assert.Equal({"Office Laser - Default"}, ListedNames(form))
        End Using
    End Sub

    <Fact>
    Public Sub FixItOnADisabledSpoolerSaysItFailedAndOffersHelp()
        ' A Disabled spooler makes StartService return 14, which the form must report as a
        ' failure.
        Using form = OpenForm(MakeMachine("Disabled", "Office Laser" & vbTab & "USB001"))
            Find(Of Button)(form, "FixIt").PerformClick()
            Assert.Equal("Print Spooler Service failed to start!", Find(Of Label)(form, "CleanStep").Text)
            Assert.True(Find(Of Label)(form, "fixProbCtxHelp").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SendTestPageQueuesOneJobForTheSelectedPrinter()
        Dim machine As String = MakeMachine("Running", "Office Laser" & vbTab & "USB001" & vbTab & "default", "Warehouse" & vbTab & "WSD-7f3a")
        Using form = OpenForm(machine)
            ' Index 1 is Warehouse, because the default Office Laser is listed first.
            Find(Of ComboBox)(form, "PrinterCB").SelectedIndex = 1
            Assert.Equal("Test Page Sent to:" & vbCrLf & "Warehouse", ClickForMessage(form, Find(Of Button)(form, "sndTestPage")))
            Assert.Equal({"Warehouse"}, SpoolJobs(machine))
        End Using
    End Sub

    <Fact>
    Public Sub TestAllQueuesAJobForEachListedPrinterAndNeedsTwo()
        ' The default, Warehouse, is second in the file but listed first. SpoolJobs sorts by name,
        ' so the expected array does not depend on listing order. The second machine has one
        ' printer, and Test all stays off.
        Dim machine As String = MakeMachine("Running", "Office Laser" & vbTab & "USB001", "Warehouse" & vbTab & "WSD-7f3a" & vbTab & "default")
        Using form = OpenForm(machine)
            Assert.Equal("Sent to 2 printers", ClickForMessage(form, Find(Of Button)(form, "testAll")))
            Assert.Equal({"Office Laser", "Warehouse"}, SpoolJobs(machine))
        End Using
        Using form = OpenForm(MakeMachine("Running", "Office Laser" & vbTab & "USB001"))
            Assert.False(Find(Of Button)(form, "testAll").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CreateDesktopShortcutWritesAUrlFileToTheProgram()
        Dim shortcut As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "Print Queue Cleaner.url")
        ' File.Delete does nothing when the file is absent, and a shortcut left by an earlier run
        ' cannot satisfy the assertion.
        File.Delete(shortcut)
        Using form = OpenForm(MakeMachine("Running", "Office Laser" & vbTab & "USB001"))
            Dim link As Label = Find(Of Label)(form, "shCutDesktop")
            Click(link)
            Assert.Contains("URL=file:///" & GetType(testPrinterForm).Assembly.Location, File.ReadAllLines(shortcut))
            Assert.Equal(Color.GreenYellow, link.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub EachLinkHandsItsAddressToTheBrowserAndDropsTopMost()
        ' A browser of the test's own, first on PATH, writes down each address it is given.
        Dim browser As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(browser)
        Dim opened As String = Path.Combine(browser, "opened")
        File.WriteAllText(Path.Combine(browser, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        System.Diagnostics.Process.Start("chmod", "+x " & Path.Combine(browser, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", browser & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim links As New Dictionary(Of String, String) From {
            {"lnkSupportForum", "http://vendor.example/productsupport/PqcSupportForum.php"},
            {"lnkFb", "https://www.facebook.com/ExampleVendor"},
            {"lblCheckForUpdates", "http://vendor.example/productsupport/Pqc1-2Updates.php"},
            {"lnkWELTATRO", "http://vendor.example"},
            {"fixProbCtxHelp", "http://vendor.example/productsupport/PqcSpoolerFailsHelp.php"}}
        Using form = OpenForm(MakeMachine("Running", "Office Laser" & vbTab & "USB001"))
            For Each link In links
                ' TopMost is set again before each click, so every link is shown to clear it on
                ' its own.
                form.TopMost = True
                ' Deleting the record first lets the wait below see only this link's address.
                File.Delete(opened)
                Click(Find(Of Label)(form, link.Key))
                Assert.False(form.TopMost, link.Key)
                ' The script runs as a separate process, so this waits up to 50 × 100 ms = 5
                ' seconds for its record to appear.
                For wait As Integer = 1 To 50
                    If File.Exists(opened) Then Exit For
                    Thread.Sleep(100)
                Next
                Assert.Equal({link.Value}, File.ReadAllLines(opened))
            Next
            ' Following a link leaves the window open.
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CloseEndsTheProgram()
        Dim form = OpenForm(MakeMachine("Running", "Office Laser" & vbTab & "USB001"))
        Find(Of Button)(form, "btnClose").PerformClick()
        ' The Close button disposes the form.
        Assert.True(form.IsDisposed)
        ' Application.Exit also posts a quit message, which would end the next test's message box.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub AStoppedSpoolerLeavesOnlyFixItWhichStartsItAndListsThePrintersForTesting()
        Using form = OpenForm(MakeMachine("Stopped", "Office Laser" & vbTab & "USB001" & vbTab & "default", "Warehouse" & vbTab & "WSD-7f3a"))
            ' While the spooler is Stopped, the list holds only the prompt and both test buttons
            ' are off. After Fix it starts the spooler, the printers are listed and the buttons
            ' come on.
            Assert.Equal({"Print Spooler Service Stopped. Click Fix it!"}, ListedNames(form))
            Assert.False(Find(Of Button)(form, "sndTestPage").Enabled)
            Assert.False(Find(Of Button)(form, "testAll").Enabled)
            Assert.True(Find(Of Button)(form, "FixIt").Enabled)
            Find(Of Button)(form, "FixIt").PerformClick()
            Assert.Equal({"Office Laser - Default", "Warehouse"}, ListedNames(form))
            Assert.True(Find(Of Button)(form, "sndTestPage").Enabled)
            Assert.True(Find(Of Button)(form, "testAll").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WithNoPrinterOrOnlyTheXpsWriterNoneIsListedAndTheTestButtonsAreOff()
        ' Covers two machines: one with no printer lines, and one whose only printer is the
        ' document writer the list leaves out.
        For Each printers In {New String() {}, New String() {"Microsoft XPS Document Writer" & vbTab & "XPSPort:"}}
            Using form = OpenForm(MakeMachine("Running", printers))
                Assert.Equal({"No installed printers detected."}, ListedNames(form))
                Assert.False(Find(Of Button)(form, "sndTestPage").Enabled)
                Assert.False(Find(Of Button)(form, "testAll").Enabled)
            End Using
        Next
    End Sub

End Class
