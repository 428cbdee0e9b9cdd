' Stand-in for Windows' WMI (GetObject("winmgmts:...")), which Mono lacks. It is built in off
' Windows only (see src/ClearPrintQueue.vbproj) and answers only what testPrinterForm asks of WMI.
' It plays a Windows machine kept in the folder that the PQC_MACHINE environment variable names:
'   spooler.txt   the Print Spooler service's state: Running, Stopped or Disabled
'   printers.txt  a line a printer: its name, its port name and "default" for the default printer,
'                 split by tabs
'   C/            the machine's C: drive, so its spool folder C:\Windows\system32\spool\printers
'                 is C/Windows/system32/spool/printers
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Public Module WmiStandIn

    ''' <summary>
    ''' The form's unqualified GetObject calls resolve here. A winmgmts: moniker connects to the
    ''' machine in PQC_MACHINE; any other goes on to Visual Basic's own GetObject.
    ''' </summary>
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then
            Return New WmiServices(Environment.GetEnvironmentVariable("PQC_MACHINE"))
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function

End Module

Public Class WmiServices

    Friend Const SpoolFolder As String = "C:\Windows\system32\spool\printers"
    Private ReadOnly machine As String

    Sub New(ByVal machine As String)
        Me.machine = machine
    End Sub

    Friend Property SpoolerState() As String
        Get
            Return File.ReadAllText(Path.Combine(machine, "spooler.txt")).Trim()
        End Get
        Set(ByVal value As String)
            File.WriteAllText(Path.Combine(machine, "spooler.txt"), value)
        End Set
    End Property

    ''' <summary>Maps a path of the machine's C: drive into the machine folder.</summary>
    Friend Function MapPath(ByVal windowsPath As String) As String
        Return Path.Combine(machine, windowsPath.Replace(":", "").Replace("\"c, "/"c))
    End Function

    ''' <summary>WMI reaches the printers through the spooler, and fails while it is not running.</summary>
    Friend Sub RequireSpooler()
        If SpoolerState <> "Running" Then
            Throw New COMException("The RPC server is unavailable.", &H800706BA)
        End If
    End Sub

    ''' <summary>The installed printers, read from printers.txt each time the set is read.</summary>
    Public Function InstancesOf(ByVal className As String) As Object
        If Not className.Equals("Win32_Printer", StringComparison.OrdinalIgnoreCase) Then
            Throw New NotSupportedException(className)
        End If
        Return New WmiObjectSet(AddressOf ReadPrinters)
    End Function

    Private Function ReadPrinters() As List(Of Object)
        RequireSpooler()
        Dim printers As New List(Of Object)
        For Each line As String In File.ReadAllLines(Path.Combine(machine, "printers.txt"))
            Dim fields() As String = line.Split(ControlChars.Tab)
            If fields.Length >= 2 Then
                printers.Add(New Win32Printer(Me, fields(0), fields(1), fields.Length > 2 AndAlso fields(2) = "default"))
            End If
        Next
        Return printers
    End Function

    ''' <summary>
    ''' Answers a query for a service by name (only the Spooler is installed), and the files of a
    ''' folder as CIM_DataFile associators of a Win32_Directory.
    ''' </summary>
    Public Function ExecQuery(ByVal query As String) As Object
        Dim found As New List(Of Object)
        Dim service As Match = Regex.Match(query, "^Select \* from Win32_Service where Name = '(.*)'$", RegexOptions.IgnoreCase)
        Dim files As Match = Regex.Match(query, "^ASSOCIATORS OF \{Win32_Directory\.Name='(.*)'\} Where ResultClass = CIM_DataFile$", RegexOptions.IgnoreCase)
        If service.Success Then
            If service.Groups(1).Value.Equals("Spooler", StringComparison.OrdinalIgnoreCase) Then
                found.Add(New Win32Service(Me))
            End If
        ElseIf files.Success Then
            Dim folder As String = MapPath(files.Groups(1).Value)
            If Directory.Exists(folder) Then
                For Each file As String In Directory.GetFiles(folder)
                    found.Add(New CimDataFile(Me, file))
                Next
            End If
        Else
            Throw New NotSupportedException(query)
        End If
        Return found
    End Function

End Class

''' <summary>A query result that is read anew, with Count and For Each, each time it is used.</summary>
Public Class WmiObjectSet
    Implements IEnumerable

    Private ReadOnly read As Func(Of List(Of Object))

    Sub New(ByVal read As Func(Of List(Of Object)))
        Me.read = read
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return read().Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return read().GetEnumerator()
    End Function

End Class

Public Class Win32Printer

    Private ReadOnly wmi As WmiServices
    Public ReadOnly Property Name() As String
    Public ReadOnly Property PortName() As String
    Public ReadOnly Property [Default]() As Boolean

    Sub New(ByVal wmi As WmiServices, ByVal name As String, ByVal portName As String, ByVal isDefault As Boolean)
        Me.wmi = wmi
        Me.Name = name
        Me.PortName = portName
        Me.Default = isDefault
    End Sub

    ''' <summary>Queues a print job, a file holding the printer's name, in the spool folder.</summary>
    Public Function PrintTestPage() As Integer
        wmi.RequireSpooler()
        Dim folder As String = wmi.MapPath(WmiServices.SpoolFolder)
        Directory.CreateDirectory(folder)
        Dim job As Integer = 1
        While File.Exists(Path.Combine(folder, job.ToString("00000") & ".SPL"))
            job += 1
        End While
        File.WriteAllText(Path.Combine(folder, job.ToString("00000") & ".SPL"), Name)
        Return 0
    End Function

End Class

Public Class Win32Service

    Private ReadOnly wmi As WmiServices
    Public ReadOnly Property Name() As String = "Spooler"
    ''' <summary>The state when the query ran: a Disabled service is Stopped.</summary>
    Public ReadOnly Property State() As String

    Sub New(ByVal wmi As WmiServices)
        Me.wmi = wmi
        State = If(wmi.SpoolerState = "Running", "Running", "Stopped")
    End Sub

    ''' <summary>Returns 0 when the service stops, or 6 (service not active).</summary>
    Public Function StopService() As Integer
        If wmi.SpoolerState <> "Running" Then Return 6
        wmi.SpoolerState = "Stopped"
        Return 0
    End Function

    ''' <summary>Returns 0 when the service starts, 10 (already running) or 14 (disabled).</summary>
    Public Function StartService() As Integer
        Select Case wmi.SpoolerState
            Case "Running"
                Return 10
            Case "Disabled"
                Return 14
        End Select
        wmi.SpoolerState = "Running"
        Return 0
    End Function

End Class

Public Class CimDataFile

    Private ReadOnly wmi As WmiServices
    Private ReadOnly file As String

    Sub New(ByVal wmi As WmiServices, ByVal file As String)
        Me.wmi = wmi
        Me.file = file
    End Sub

    ''' <summary>Returns 0 when the file is deleted, or 2 (access denied) while the spooler holds it.</summary>
    Public Function Delete() As Integer
        If wmi.SpoolerState = "Running" Then Return 2
        IO.File.Delete(file)
        Return 0
    End Function

End Class
