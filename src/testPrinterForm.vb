' Lists the installed printers found through WMI, sends test pages to one or all of them, and
' clears a stuck print queue. On load, MakePrinterCB fills the printer combo box and sets which
' buttons are enabled. Fix It tints the progress bar yellow and runs ClearQ, which stops the
' Spooler service, deletes the spool files and restarts the service. ClearQ then colours the bar
' by the outcome and calls MakePrinterCB again to rebuild the list. The test buttons act on the
' WMI printer objects held in the combo box entries.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.ProgressBar

Public Class testPrinterForm
    ''' <summary>
    ''' Two SendMessage overloads exist; the progress bar helpers pass Integer arguments, which
    ''' selects the Integer overload below rather than this IntPtr one.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto)> Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function
    Private theComboBox As ComboBox
    ''' <summary>
    ''' Only the integer values reach the control as the message's wParam, so renumbering a member
    ''' changes the colour shown.
    ''' </summary>
    Public Enum ProgressBarColor As Integer
        Green = 1
        Red = 2
        Yellow = 3
    End Enum
    <Runtime.InteropServices.DllImport("user32.dll", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function
    ''' <summary>
    ''' Builds the printer list before the form appears and keeps the form above other windows until
    ''' a link handler lowers it.
    ''' </summary>
    Private Sub testPrinterForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        MakePrinterCB()
        Me.TopMost = True
    End Sub
    ''' <summary>
    ''' Runs entirely on the UI thread with about 4 to 6 seconds of Thread.Sleep, so the form does
    ''' not repaint until it returns; it always returns True.
    ''' </summary>
    Private Function ClearQ()
        CleanStep.ForeColor = Color.GreenYellow
        fixProbCtxHelp.Visible = False
        sendReportLink.Visible = False
        CleanProgress.Minimum = 0
        CleanProgress.Maximum = 100
        CleanStep.Text = "Stopping Print Spooler Service"
        Dim StrServComputer As String = "."
        Dim servSpoolCheck As Object
        Dim collectionService As Object
        Dim serv As Object
        Dim servSpoolStarted As Object
        Dim servSpoolRecheck As Object
        Dim collectionSpoolFiles As Object
        Dim spoolFile As Object
        Dim flagSpoolerStarted As Boolean
        Dim servicex As Object

        ' Get our initial computer permissions on the computer.
        Dim objWmi As Object = GetObject("winmgmts:\\" & StrServComputer & "\root\cimv2")

        ' PerformStep adds the bar's Step on top of each Value set here, capped at Maximum, so the
        ' bar shows slightly more than the figure written.
        CleanProgress.Value = 5
        CleanProgress.PerformStep()
        collectionService = objWmi.ExecQuery("Select * from Win32_Service where Name = 'Spooler'")
        CleanProgress.Value = 10
        CleanProgress.PerformStep()
        ' Talk to it to stop the Print Spooler services
        For Each serv In collectionService
            ' Only a service in the Running state is stopped; in any other state the spool files
            ' are still deleted below.
            If serv.State = "Running" And serv.name = "Spooler" Then
                serv.StopService()
            End If
        Next
        CleanProgress.Value = 25
        CleanProgress.PerformStep()
        CleanStep.Text = "Deleting Spool Files"

        ' The pause gives the spooler time to stop and let go of its job files before the delete
        ' below.
        System.Threading.Thread.Sleep(1000)

        '# next, delete the files in the spool folder
        collectionSpoolFiles = objWmi.ExecQuery("ASSOCIATORS OF {Win32_Directory.Name='C:\Windows\system32\spool\printers'} Where ResultClass = CIM_DataFile")
        CleanProgress.Value = 50
        CleanProgress.PerformStep()
        ' The ASSOCIATORS query returns the files directly in the spool printers folder; Delete's
        ' return code is not read, so a file that cannot be removed stays and the loop moves on.
        For Each spoolFile In collectionSpoolFiles
            spoolFile.Delete()
        Next

        System.Threading.Thread.Sleep(1000)

        CleanStep.Text = "Starting Print Spooler Service"

        CleanProgress.Value = 75
        CleanProgress.PerformStep()
        '*************************************
        '# finally, start the print queue spooler service
        servSpoolStarted = objWmi.ExecQuery("Select * from Win32_Service where Name = 'Spooler'")
        ' Only a later query that reads the state as Running sets this flag, and the flag alone
        ' decides the green or red ending.
        flagSpoolerStarted = False
        For Each servSpoolStartedx In servSpoolStarted
            If servSpoolStartedx.Name = "Spooler" Then
                servSpoolStartedx.StartService()
                ' The two-second wait lets the fresh query below see the state after the start
                ' request.
                System.Threading.Thread.Sleep(2000)
            End If
        Next
        ' A new query is needed because the objects from earlier queries keep the state they had
        ' when they were read.
        servSpoolCheck = objWmi.ExecQuery("Select * from Win32_Service where Name = 'Spooler'")

        For Each servicex In servSpoolCheck
            If servicex.Name = "Spooler" Then
                If servicex.State = "Running" Then
                    flagSpoolerStarted = True
                Else

                    ' 1.3 - Adding delay before giving insult to injury..
                    CleanProgress.Value = 85
                    CleanProgress.PerformStep()
                    System.Threading.Thread.Sleep(2000)
                    ' This is the last chance: one more two-second wait and a fresh query. If the
                    ' state is still not Running, the red failure path follows.
                    servSpoolRecheck = objWmi.ExecQuery("Select * from Win32_Service where Name = 'Spooler'")
                    For Each servx In servSpoolRecheck
                        If servx.Name = "Spooler" Then
                            If servx.State = "Running" Then
                                flagSpoolerStarted = True
                            End If
                        End If
                    Next
                    ' End adding delay code

                End If
            End If

        Next


        CleanProgress.Value = 100
        CleanProgress.PerformStep()

        ' The help tooltip stays up for 5000 ms, that is five seconds.
        If flagSpoolerStarted = True Then
            ChangeProgBarColor(CleanProgress, ProgressBarColor.Green)
            CleanStep.Text = "Finished"
        Else
            ChangeProgBarColor(CleanProgress, ProgressBarColor.Red)
            CleanStep.Text = "Print Spooler Service failed to start!"
            CleanStep.ForeColor = Color.Orange
            Dim HelpNote As String = "You may have another problem." & Environment.NewLine & "Click here for some troubleshooting."
            FurtherHelpTip.SetToolTip(fixProbCtxHelp, HelpNote)
            FurtherHelpTip.AutoPopDelay = 5000
            fixProbCtxHelp.Visible = True
        End If
        ' Rebuilding after the restart lets a combo box that showed the spooler-stopped message
        ' fill with printers again.
        MakePrinterCB()
        Return True
    End Function
    ''' <summary>
    ''' Returns False only when WMI reports no printers, and True otherwise, including when the
    ''' Catch runs. Every instance is kept except the one named in the check below when its port
    ''' does not start with LPT or USB.
    ''' </summary>
    Public Function MakePrinterCB()

        Dim aListPrinters As New ArrayList
        ' let's find all printers we can test or fix

        ' Let's fill the comboBox
        ' First, we have to clear the datasource
        PrinterCB.DropDownStyle = ComboBoxStyle.DropDownList

        ' Items.Add below would throw while a list is still bound, so the binding is dropped
        ' first.
        PrinterCB.DataSource = Nothing

        Dim objWmi As Object = GetObject("winmgmts://" & Environment.MachineName)
        ' Only the code after this call is inside the Try; any failure while reading the instances
        ' there goes to the Catch, whose message assumes the spooler is stopped.
        Dim instances As Object = objWmi.InstancesOf("win32_Printer")
        Try
            ' With no printers at all, the method says so, turns the test buttons off and returns
            ' False.
            If instances.Count < 1 Then
                PrinterCB.Items.Add("No installed printers detected.")
                PrinterCB.SelectedIndex = 0
                testAll.Enabled = False
                sndTestPage.Enabled = False
                Return False
            Else
                Dim item As Object
                For Each item In instances
                    ' \A anchors the match at the start of the port name, so USB001 or LPT1:
                    ' matches but a name with USB later in it does not.
                    Dim sPatternPort As String = "\A(?:LPT|USB)"
                    Dim sAssumeItsAPrinter As Boolean
                    Dim regexMatchPort As New Regex(sPatternPort)
                    Dim portMatch As System.Text.RegularExpressions.Match = regexMatchPort.Match(item.PortName)
                    If portMatch.Success Then
                        sAssumeItsAPrinter = True
                    Else
                        sAssumeItsAPrinter = True
                        If item.Name = "Microsoft XPS Document Writer" Then
                            sAssumeItsAPrinter = False
                        End If
                    End If
                    If sAssumeItsAPrinter Then
                        ' Inserting at 0 puts the default printer first, so it is selected after
                        ' binding. If several report Default, the last one read ends up first.
                        If item.Default = True Then
                            'it's "default" and we can print to it
                            aListPrinters.Insert(0, New cValue(item.Name + " - Default", item))
                        Else
                            'not default, but should be a test candidate
                            aListPrinters.Add(New cValue(item.Name, item))
                        End If
                    End If
                Next
                ' This case is reached when every instance was filtered out; unlike the empty
                ' case, Fix It is also disabled and the method returns True.
                If aListPrinters.Count = 0 Then
                    PrinterCB.Items.Add("No installed printers detected.")
                    PrinterCB.SelectedIndex = 0
                    testAll.Enabled = False
                    sndTestPage.Enabled = False
                    FixIt.Enabled = False
                Else
                    PrinterCB.DataSource = aListPrinters
                    PrinterCB.DisplayMember = "Display"
                    PrinterCB.ValueMember = "Value"
                    ' The test buttons are turned on again, as a rebuild after Fix It may follow a
                    ' list that had none.
                    sndTestPage.Enabled = True
                    testAll.Enabled = True
                    If aListPrinters.Count = 1 Then
                        testAll.Enabled = False
                    End If
                End If
            End If
        Catch
            ' Fix It is enabled so the user can run ClearQ, which calls this method again
            ' afterwards.
            PrinterCB.Items.Add("Print Spooler Service Stopped. Click Fix it!")
            PrinterCB.SelectedIndex = 0
            testAll.Enabled = False
            sndTestPage.Enabled = False
            FixIt.Enabled = True
        End Try
        Return True
    End Function

    Private Sub sndTestPage_Click(sender As System.Object, e As System.EventArgs) Handles sndTestPage.Click
        ' Because ValueMember is Value, SelectedValue is the WMI printer object; this button is
        ' disabled whenever the combo box holds only a message string.
        Dim s As String = PrinterCB.SelectedValue.Name
        PrinterCB.SelectedValue.PrintTestPage()
        MessageBox.Show("Test Page Sent to:" & vbCrLf & s)
    End Sub

    Private Sub FixIt_Click(sender As System.Object, e As System.EventArgs) Handles FixIt.Click
        ' When the combo box holds only a message string, it is cleared so the rebuild does not
        ' add a second message.
        If PrinterCB.DataSource Is Nothing Then
            PrinterCB.Items.Clear()
        End If
        ' Yellow marks the run as in progress until ClearQ ends it in green or red.
        ChangeProgBarColor(CleanProgress, ProgressBarColor.Yellow)
        ClearQ()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Application.Exit()
    End Sub

    Private Sub testAll_Click(sender As System.Object, e As System.EventArgs) Handles testAll.Click
        ' Test All is enabled only when at least two bound entries exist, and each entry is
        ' counted, the default one included.
        Dim i As System.UInt16 = 0
        Dim item As Object
        For Each item In PrinterCB.Items
            item.Value.PrintTestPage()
            i = i + 1
        Next
        MessageBox.Show("Sent to " & i & " printers")
    End Sub

    Private Sub lnkSupportForum_Click(sender As System.Object, e As System.EventArgs) Handles lnkSupportForum.Click
        ' The form is always on top, so it is lowered first to let the browser window appear above
        ' it.
        Me.TopMost = False
        Process.Start("http://vendor.example/productsupport/PqcSupportForum.php")
    End Sub

    Private Sub lnkPrinterMagic1_Click(sender As System.Object, e As System.EventArgs)
        Me.TopMost = False
        Process.Start("http://vendor.example/productsupport/PrinterMagicIntro.php")
    End Sub

    Private Sub lnkWELTATRO_Click(sender As System.Object, e As System.EventArgs) Handles lnkWELTATRO.Click
        Me.TopMost = False
        Process.Start("http://vendor.example")
    End Sub

    Private Sub lnkFb_Click(sender As System.Object, e As System.EventArgs) Handles lnkFb.Click
        Me.TopMost = False
        Process.Start("https://www.facebook.com/ExampleVendor")
    End Sub
    Private Sub lblCheckForUpdates_Click(sender As System.Object, e As System.EventArgs) Handles lblCheckForUpdates.Click
        Me.TopMost = False
        Process.Start("http://vendor.example/productsupport/Pqc1-2Updates.php")
    End Sub

    Private Sub SetProgressForeColor(ByVal c As Color)
        ' Alpha is dropped and the colour is converted to the OLE integer form; for example, red
        ' (255,0,0) becomes 255.
        Dim rgbColor As Integer = ColorTranslator.ToOle(Color.FromArgb(c.R, c.G, c.B))
        SendMessage(CleanProgress.Handle, 1033, 0, rgbColor)
    End Sub

    Private Shared Sub ChangeProgBarColor(ByVal bar As System.Windows.Forms.ProgressBar, ByVal barColor As ProgressBarColor)
        ' Reading Handle creates the bar's native window if it does not exist yet, so the message
        ' always has a target.
        SendMessage(bar.Handle, &H410, barColor, 0)
    End Sub
    Private Sub appShortcutToDesktop()
        Dim sLinkFile As String = "Print Queue Cleaner"
        Dim desktopPath As String
        desktopPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
        ' Creates or overwrites a .url shortcut file named Print Queue Cleaner on the current
        ' user's desktop.
        Using writer As New StreamWriter(desktopPath & "\" & sLinkFile & ".url")
            Dim app As String = System.Reflection.Assembly.GetExecutingAssembly.Location
            writer.WriteLine("[InternetShortcut]")
            ' The URL is a file link to the running executable, so opening the shortcut starts the
            ' program; its icon comes from index 0 of the same file.
            writer.WriteLine("URL=file:///" & app)
            writer.WriteLine("IconIndex=0")
            Dim iconPath As String = app.Replace("\"c, "/"c)
            writer.WriteLine("IconFile=" & iconPath)
            writer.Flush()
            ' The label turns green-yellow only after every line has been written without an
            ' exception.
            shCutDesktop.ForeColor = Color.GreenYellow
        End Using
    End Sub

    Private Sub shCutDesktop_Click(sender As System.Object, e As System.EventArgs) Handles shCutDesktop.Click
        appShortcutToDesktop()
    End Sub

    Private Sub fixProbCtxHelp_Click(sender As System.Object, e As System.EventArgs) Handles fixProbCtxHelp.Click
        ' Opens the spooler-failure help page behind the link that ClearQ shows when the service
        ' does not come back up.
        Me.TopMost = False
        Process.Start("http://vendor.example/productsupport/PqcSpoolerFailsHelp.php")
    End Sub
End Class
