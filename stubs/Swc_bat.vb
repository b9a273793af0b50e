''' <summary>
''' Stand-in for the scale transfer program Swc_bat.exe, which cannot be had here, written from what
''' ESCOM writes for it and reads back. ESCOM starts it as "SWC_BAT SWC_ANW" in its current folder.
''' It reads the names defined in SWC_VOR.dat and runs the command lines of SWC_ANW.anw in order.
''' Nothing is dialled: the scale picked by the D line keeps its memory as a folder in the current
''' folder, scale_COM&lt;port&gt; or scale_&lt;address&gt;, one file per record, which can also be
''' filled by hand. Each command is logged to swc_bat.log, and each failure also to swc_err.log.
''' </summary>
Module SwcBat

    Sub Main(args As String())
        ' Each definition reads "S <kind> <NAME> [<kind> <RECORD>]", e.g. "S S PLSTO [S PLST]".
        Dim records As New Dictionary(Of String, String)
        For Each line In ControlLines("SWC_VOR.dat")
            Dim definition = Regex.Match(line, "^S \S+ (\S+)\s+\[\S+ (\S+)\]")
            If definition.Success Then records(definition.Groups(1).Value) = definition.Groups(2).Value
        Next

        Dim scale As String = Nothing
        For Each line In ControlLines(args(0) & ".anw")
            If line.StartsWith("D ") Then
                ' "D 2,S,<port>,<baud>,..." is the scale on a serial port and
                ' "D 1,S,0,0,0,0,N,0,<address>,..." the scale at a network address.
                Dim fields = line.Substring(2).Split(","c)
                scale = "scale_" & If(fields(0) = "2", "COM" & fields(2), fields(8))
                IO.Directory.CreateDirectory(scale)
            Else
                Dim cause = Transfer(line, scale, records)
                IO.File.AppendAllText("swc_bat.log", line & " | " & If(cause, "done") & vbCrLf)
                If cause IsNot Nothing Then IO.File.AppendAllText("swc_err.log", line & " | " & cause & vbCrLf)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The lines of a control file in the current folder, without blank lines and "/*" comments.
    ''' </summary>
    Private Function ControlLines(file As String) As IEnumerable(Of String)
        Return IO.File.ReadAllLines(file).Where(Function(line) line.Trim() <> "" AndAlso Not line.StartsWith("/*"))
    End Function

    ''' <summary>
    ''' Runs one command line: "S <NAME> < <file>" stores the file on the scale as NAME's record,
    ''' "H <NAME> [/PARA=<param file>] > <file>" or "N <NAME> > <file>" writes the record to the
    ''' file. Returns Nothing when it worked, else the cause of the failure.
    ''' </summary>
    Private Function Transfer(line As String, scale As String, records As Dictionary(Of String, String)) As String
        Dim command = Regex.Match(line, "^([SHN]) ([^ /]+)(/WAA\(\*\*\))?(?: /PARA=(\S+))? [<>] (\S+)$")
        If Not command.Success Then Return "command not understood"
        Dim record As String = Nothing
        If Not records.TryGetValue(command.Groups(2).Value, record) Then Return command.Groups(2).Value & " is not defined in SWC_VOR.dat"
        If command.Groups(4).Success AndAlso Not IO.File.Exists(command.Groups(4).Value) Then
            Return "parameter file " & command.Groups(4).Value & " not found"
        End If

        Dim sending = command.Groups(1).Value = "S"
        Dim file = command.Groups(5).Value.Replace("\"c, IO.Path.DirectorySeparatorChar)
        Dim memory = IO.Path.Combine(scale, record)
        ' Each pair is the file copied from and the file copied to.
        Dim pairs As New List(Of String())
        If command.Groups(3).Success Then
            ' With /WAA(**) the file name ends in ".W**", which stands for any two characters: every
            ' match is copied and keeps its two characters, on the scale as "<RECORD>.W<xx>".
            Dim fromFolder = If(sending, IO.Path.GetDirectoryName(file), scale)
            Dim fromName = If(sending, IO.Path.GetFileName(file), record & ".W**").Replace("**", "??")
            For Each found In IO.Directory.GetFiles(If(fromFolder = "", ".", fromFolder))
                If IO.Path.GetFileName(found) Like fromName Then
                    pairs.Add({found, If(sending, memory & ".W", file.Replace("**", "")) & Right(found, 2)})
                End If
            Next
        Else
            pairs.Add(If(sending, {file, memory}, {memory, file}))
        End If
        If pairs.Count = 0 OrElse Not pairs.All(Function(pair) IO.File.Exists(pair(0))) Then
            Return If(sending, "file " & command.Groups(5).Value & " not found", "record " & record & " is not on the scale")
        End If
        For Each pair In pairs
            IO.File.Copy(pair(0), pair(1), True)
        Next
        Return Nothing
    End Function

End Module
