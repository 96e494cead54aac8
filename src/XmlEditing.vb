' Keeps per-device settings in a small XML file shaped RegDevice/GIC_<name>/{Mode,Port}, and reads
' or writes them. Each routine sets the file's attributes to Normal before loading or saving, then
' sets them back to Archive, Hidden and ReadOnly afterwards and in several error handlers.
' XMLValue reads the first Mode value, or writes Mode and Port, creating the file or the device
' node when either is absent. ReadXML lists the Port value of each device, and MakeXMLZero resets
' one Port to "0".
Imports System.IO
Imports System.Xml


Module XmlEditing
    ''' <summary>
    ''' Tracks how far the Set accessor's load got: it is 1 just before Load and 2 once Load
    ''' succeeds. This lets the handler tell an unreadable file (still 1) from a missing device node
    ''' (2). Being module-level, it is shared by all calls.
    ''' </summary>
    Private imIsXMLLoaded As Short = 0

    ''' <summary>
    ''' Reads or writes the mode value of a device node in the XML file
    ''' </summary>
    ''' <param name="strmFileName">Path of the XML file</param>
    ''' <param name="strmNodePath">Device name</param>
    ''' <param name="strmCommPort">Port</param>
    ''' <returns>Value</returns>
    ''' <remarks></remarks>
    Public Property XMLValue(ByVal strmFileName As String, ByVal strmNodePath As String, ByVal strmCommPort As String) As String
        Get
            Dim strmDocument As New XmlDocument
            Dim lstXMLValues As New List(Of String)


            ' A name containing GICUSB loses its first six characters before the GIC_ prefix is
            ' added, so "GICUSB7" becomes "GIC_7" while "ABC" becomes "GIC_ABC". The Set accessor
            ' repeats this mapping so both sides address the same node.
            If strmNodePath.Contains("GICUSB") Then
                strmNodePath = "GIC_" & strmNodePath.Substring(6)
            Else
                strmNodePath = "GIC_" & strmNodePath
            End If


            Try
                ' Attributes are cleared before loading and restored on both the success path and
                ' the error path.
                File.SetAttributes(strmFileName, FileAttributes.Normal)
                strmDocument.Load(strmFileName)

                ' Takes Mode's text, strips spaces and splits on commas, and the getter returns
                ' only the first item: "1, 2" becomes "1,2", then {"1","2"}, and "1" is returned.
                ' A missing device node or an empty Mode throws here, and the getter then returns
                ' Nothing.
                lstXMLValues.AddRange(strmDocument.SelectSingleNode("RegDevice/" & strmNodePath & "/Mode").FirstChild.InnerText.Replace(" ", "").Trim.Split(New Char() {","c}))
                File.SetAttributes(strmFileName, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
            Catch ex As Exception
                If My.Computer.FileSystem.FileExists(strmFileName) Then
                    File.SetAttributes(strmFileName, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
                End If
                Return Nothing
            End Try
            Return lstXMLValues(0)
        End Get

        Set(ByVal uimNodeValue As String)
            Dim strmDocument As XmlDocument
            Try

                strmDocument = New XmlDocument()

                If strmNodePath.Contains("GICUSB") Then
                    strmNodePath = "GIC_" & strmNodePath.Substring(6)
                Else
                    strmNodePath = "GIC_" & strmNodePath
                End If
                ' With no file yet, a new document holding only this device is built, with Mode
                ' and Port added in that order. ReadXML reads each device's last child, which is
                ' Port.
                If (Not My.Computer.FileSystem.FileExists(strmFileName)) Then
                    Dim childNode = strmDocument.CreateElement("RegDevice")
                    strmDocument.AppendChild(childNode)

                    Dim GIC = strmDocument.CreateElement(strmNodePath)
                    childNode.AppendChild(GIC)

                    Dim uimmode = strmDocument.CreateElement("Mode")
                    uimmode.InnerText = uimNodeValue
                    GIC.AppendChild(uimmode)

                    Dim uimPort = strmDocument.CreateElement("Port")
                    uimPort.InnerText = strmCommPort
                    GIC.AppendChild(uimPort)


                    strmDocument.Save(strmFileName)
                    If My.Computer.FileSystem.FileExists(strmFileName) Then
                        File.SetAttributes(strmFileName, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
                    End If
                Else
                    Try

                        File.SetAttributes(strmFileName, FileAttributes.Normal)
                        ' If Load throws, the flag stays at 1; after a successful load it is 2.
                        ' The handler below uses this to decide whether a root must be created
                        ' first.
                        imIsXMLLoaded = 1  'Xml Document is about to Load
                        strmDocument.Load(strmFileName)

                        imIsXMLLoaded = 2  ' Xml document is loaded 

                        ' When this device has no node yet, SelectSingleNode returns Nothing and
                        ' the next assignment throws. Control then passes to the handler, which
                        ' appends the node instead.
                        Dim uimListNode As XmlNode = strmDocument.SelectSingleNode("RegDevice/" & strmNodePath & "/Mode")

                        uimListNode.InnerText = uimNodeValue
                        Dim strmNodeNew As XmlElement
                        strmNodeNew = CType(strmDocument.SelectSingleNode("RegDevice/" & strmNodePath & "/Port"), XmlElement)
                        strmNodeNew.InnerText = strmCommPort
                        strmDocument.Save(strmFileName)
                        If My.Computer.FileSystem.FileExists(strmFileName) Then
                            File.SetAttributes(strmFileName, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
                        End If
                    Catch ex As Exception
                        Dim uimGICRoot As XmlElement = Nothing

                        ' A failed Load means the file is not readable XML, so a RegDevice root is
                        ' added before the device node is appended to it.
                        If (imIsXMLLoaded = 1) Then      'the file is there but it is not in proper xml format

                            uimGICRoot = strmDocument.CreateElement("RegDevice")
                            strmDocument.AppendChild(uimGICRoot)
                            imIsXMLLoaded = 0                         'Reseting the variable to 0 & for next time it checks for existence of file

                        End If
                        File.SetAttributes(strmFileName, FileAttributes.Normal)
                        ' In both error cases, a new device element with Mode and then Port is
                        ' appended under the document's root and the file is saved.
                        uimGICRoot = strmDocument.DocumentElement
                        Dim newGICnode As XmlElement = strmDocument.CreateElement(strmNodePath)
                        uimGICRoot.AppendChild(newGICnode)

                        Dim uimmodeCom As XmlElement = strmDocument.CreateElement("Mode")
                        uimmodeCom.InnerText = uimNodeValue
                        newGICnode.AppendChild(uimmodeCom)

                        Dim uimPortCom As XmlElement = strmDocument.CreateElement("Port")
                        uimPortCom.InnerText = strmCommPort
                        newGICnode.AppendChild(uimPortCom)

                        strmDocument.Save(strmFileName)
                        If My.Computer.FileSystem.FileExists(strmFileName) Then
                            File.SetAttributes(strmFileName, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
                        End If

                    End Try

                End If
            Catch ex As Exception
                ' Any other failure is shown in a message box and is not rethrown. Its title is
                ' the localized main-form title plus the application's major.minor version.
                MsgBox(ex.Message, MsgBoxStyle.Critical, FrmSetGPIO.ResrcF.GetString("resMainFrmtitle", FrmSetGPIO.objculture) & My.Application.Info.Version.Major.ToString() & "." & My.Application.Info.Version.Minor.ToString())
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns one PortData for each child of every device node's last child, pairing that child's
    ''' text with the device name minus its first four characters. For
    ''' &lt;GIC_7&gt;&lt;Mode&gt;1&lt;/Mode&gt;&lt;Port&gt;3&lt;/Port&gt;&lt;/GIC_7&gt;, LastChild
    ''' is Port and the result gains PortData("3", "7"). Returns Nothing if the file is missing or
    ''' cannot be loaded.
    ''' </summary>
    Public Function ReadXML(ByVal strmFilePath As String) As List(Of FrmSetGPIO.PortData)
        Dim strmDocument As New XmlDocument
        Dim strmSerial As String = ""
        Dim ListPortData As New List(Of FrmSetGPIO.PortData)

        Try

            If My.Computer.FileSystem.FileExists(strmFilePath) Then
                File.SetAttributes(strmFilePath, FileAttributes.Normal)
            End If
            strmDocument.Load(strmFilePath)
            ' Walks the document's top-level nodes; under the RegDevice root, the children are the
            ' device nodes.
            For Each node As System.Xml.XmlNode In strmDocument.ChildNodes

                For Each childnode As System.Xml.XmlNode In node.ChildNodes

                    strmSerial = childnode.Name
                    ' Drops the four-character GIC_ prefix that is added when writing.
                    strmSerial = strmSerial.Substring(4)

                    For Each subchildnode As System.Xml.XmlNode In childnode.LastChild

                        ListPortData.Add(New FrmSetGPIO.PortData(subchildnode.InnerText, strmSerial))

                    Next

                Next

            Next
            If My.Computer.FileSystem.FileExists(strmFilePath) Then
                File.SetAttributes(strmFilePath, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
            End If

        Catch ex As Exception
            If My.Computer.FileSystem.FileExists(strmFilePath) Then
                File.SetAttributes(strmFilePath, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
            End If
            Return Nothing
        End Try

        Return ListPortData
    End Function

    ''' <summary>
    ''' Sets one device's Port to "0" and saves the file. The name is only prefixed with GIC_,
    ''' without the GICUSB mapping that XMLValue applies, so "GICUSB7" looks for GIC_GICUSB7. A
    ''' missing file or node is reported in a message box.
    ''' </summary>
    Public Sub MakeXMLZero(ByVal strmFileName As String, ByVal strmNodePath As String)
        Try
            Dim strmDocument As New XmlDocument

            strmNodePath = "GIC_" & strmNodePath
            If My.Computer.FileSystem.FileExists(strmFileName) Then
                File.SetAttributes(strmFileName, FileAttributes.Normal)
            End If
            strmDocument.Load(strmFileName)

            Dim strmNodeNew As XmlElement
            strmNodeNew = CType(strmDocument.SelectSingleNode("RegDevice/" & strmNodePath & "/Port"), XmlElement)
            strmNodeNew.InnerText = "0"

            strmDocument.Save(strmFileName)
            If My.Computer.FileSystem.FileExists(strmFileName) Then
                File.SetAttributes(strmFileName, FileAttributes.Archive Or FileAttributes.Hidden Or FileAttributes.ReadOnly)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, FrmSetGPIO.ResrcF.GetString("resMainFrmtitle", FrmSetGPIO.objculture) & My.Application.Info.Version.Major.ToString() & "." & My.Application.Info.Version.Minor.ToString())
        End Try
    End Sub



End Module
