''' <summary>
''' Test helper: the running stand-ins' data (the copies that stubs/start.sh made in $LNX_STUBS),
''' and the program's own cfpc.xml beside this assembly.
''' </summary>
Friend Module Stubs
    Friend ReadOnly Folder As String = If(Environment.GetEnvironmentVariable("LNX_STUBS"), "/tmp/lnx-stubs")
    Friend ReadOnly DataFile As String = Path.Combine(Folder, "data.xml")
    Friend ReadOnly FtpFolder As String = Path.Combine(Folder, "ftp")
    ''' <summary>Where the CUPS-PDF queue, the Windows printer's stand-in, puts what it prints.</summary>
    Friend ReadOnly PdfFolder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    ''' <summary>Puts the stand-in server's data back as stubs/data.xml has it.</summary>
    Sub ResetData()
        Dim repo As String = Application.StartupPath
        Do Until File.Exists(Path.Combine(repo, "stubs", "data.xml"))
            repo = Path.GetDirectoryName(repo)
        Loop
        File.Copy(Path.Combine(repo, "stubs", "data.xml"), DataFile, True)
    End Sub

    Function Data() As XmlDocument
        Dim doc As New XmlDocument()
        doc.Load(DataFile)
        Return doc
    End Function

    ''' <summary>Queues a print job on the running server, as the web application would.</summary>
    Sub QueueJob(printer As String, jobfile As String)
        Dim doc As XmlDocument = Data()
        Dim job As XmlElement = doc.CreateElement("printjob")
        job.InnerXml = "<printer>" & printer & "</printer><jobfile>" & jobfile & "</jobfile>"
        doc.SelectSingleNode("/lnxgest/printjobs").AppendChild(job)
        doc.Save(DataFile)
    End Sub

    ''' <summary>Runs act with a text of the program's cfpc.xml replaced, then puts the file back.</summary>
    Sub WithConfig(text As String, replacement As String, act As Action)
        Dim cfpc As String = Path.Combine(Application.StartupPath, "cfpc.xml")
        Dim config As String = File.ReadAllText(cfpc)
        Assert.Contains(text, config)
        File.WriteAllText(cfpc, config.Replace(text, replacement))
        Try
            act()
        Finally
            File.WriteAllText(cfpc, config)
        End Try
    End Sub
End Module
