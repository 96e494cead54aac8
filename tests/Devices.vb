Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test's world: simulated devices plugged in as /dev/ttyUSB90 and up (see stubs/cp210x.c),
''' DefaultMode.xml beside the program, a scratch folder as the current directory, no
''' RegDevices.xml (the one the program uses, which is put back afterwards), and the program's main
''' form started as My.Application starts it. All of it is undone afterwards.
''' </summary>
Public MustInherit Class Devices
    Implements IDisposable

    ''' <summary>The product string that makes a device a converter (resConverterString).</summary>
    Protected Const Converter As String = "USB to Serial Converter"
    Protected ReadOnly RegFile As String = FileIO.SpecialDirectories.AllUsersApplicationData + "/RegDevices.xml"
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly DefaultModeFile As String = Path.Combine(Application.StartupPath, "DefaultMode.xml")
    Private ReadOnly ports As New List(Of String)
    Private ReadOnly forms As New List(Of FrmSetGPIO)
    Private ReadOnly userFile As Byte() = If(File.Exists(RegFile), File.ReadAllBytes(RegFile), Nothing)

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        File.WriteAllText(DefaultModeFile, "<NewDataSet><LORVOTRO_USB><ModeSetting>1</ModeSetting></LORVOTRO_USB></NewDataSet>")
        Directory.SetCurrentDirectory(Folder)
        File.Delete(RegFile)
    End Sub

    ''' <summary>Plugs in a simulated device and returns its port.</summary>
    Protected Function Plug(ByVal product As String, ByVal serial As String, Optional ByVal latch As Integer = 15) As String
        Dim port As String = "/dev/ttyUSB" & (90 + ports.Count)
        Dim device As String = Path.Combine(Folder, ports.Count & ".txt")
        File.WriteAllText(device, "product=" & product & vbLf & "serial=" & serial & vbLf & "latch=" & latch & vbLf)
        File.Delete(port)
        Process.Start("ln", "-s " & device & " " & port).WaitForExit()
        ports.Add(port)
        Return port
    End Function

    Protected Sub Unplug(ByVal port As String)
        File.Delete(port)
    End Sub

    ''' <summary>The latch byte the device behind the port holds now.</summary>
    Protected Function Latch(ByVal port As String) As Integer
        Return CInt(File.ReadAllLines(Path.Combine(Folder, ports.IndexOf(port) & ".txt"))(2).Substring(6))
    End Function

    ''' <summary>What RegDevices.xml holds for a device node, for example Recorded("GIC_A1", "Port").</summary>
    Protected Function Recorded(ByVal node As String, ByVal field As String) As String
        Dim file As New Xml.XmlDocument
        file.Load(RegFile)
        Return file.SelectSingleNode("RegDevice/" + node + "/" + field).InnerText
    End Function

    ''' <summary>
    ''' Writes an executable script that, when started, records its path and arguments; Started
    ''' waits for that record.
    ''' </summary>
    Protected Sub WriteRecorder(ByVal script As String)
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$0"" ""$@"" > " & Path.Combine(Folder, "started") & vbLf)
        Process.Start("chmod", "+x '" & script & "'").WaitForExit()
    End Sub

    Protected Function Started() As String
        Dim record As String = Path.Combine(Folder, "started")
        For wait As Integer = 1 To 50
            If File.Exists(record) AndAlso File.ReadAllText(record).EndsWith(vbLf) Then Return File.ReadAllText(record).Trim()
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    Protected Function Start() As FrmSetGPIO
        Dim form As New FrmSetGPIO()
        forms.Add(form)
        form.Show()
        Return form
    End Function

    Protected Shared Function Listed(ByVal items As ComboBox.ObjectCollection) As String()
        Return items.Cast(Of Object).Select(Function(item) item.ToString).ToArray()
    End Function

    ''' <summary>Calls one of the program's own handlers or routines.</summary>
    Protected Shared Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        forms.ForEach(Sub(form) form.Dispose())
        ports.ForEach(AddressOf Unplug)
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(Folder, True)
        File.Delete(DefaultModeFile)
        File.Delete(RegFile)
        If userFile IsNot Nothing Then File.WriteAllBytes(RegFile, userFile)
    End Sub
End Class
