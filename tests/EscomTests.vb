''' <summary>
''' Each test starts the built ESCOM.exe as a user does, "mono ESCOM.exe &lt;arguments&gt;" with
''' MONO_IOMAP=all, in a fresh folder laid out like host/: Fce32.dll, Swc_bat.exe and SWC_BAT.
''' </summary>
Public Class EscomTests
    Implements IDisposable

    Private Shared ReadOnly bin As New IO.DirectoryInfo(AppContext.BaseDirectory)
    Private Shared ReadOnly root As String = bin.Parent.Parent.Parent.Parent.FullName
    ''' <summary>
    ''' Each test instance gets its own empty temporary folder, which Dispose deletes with
    ''' everything ESCOM and the scale program left in it.
    ''' </summary>
    Private ReadOnly folder As String = IO.Directory.CreateTempSubdirectory("escom").FullName
    ''' <summary>
    ''' Standard output of the latest Escom run, which the assertions search for ESCOM's messages.
    ''' </summary>
    Private output As String

    Public Sub New()
        ' SWC_BAT has no extension and is copied like the other two host files.
        For Each name In {"Fce32.dll", "Swc_bat.exe", "SWC_BAT"}
            IO.File.Copy(IO.Path.Combine(root, "host", name), IO.Path.Combine(folder, name))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(folder, True)
    End Sub

    ''' <summary>Runs ESCOM in the folder with the space-separated arguments; returns its exit code.</summary>
    Private Function Escom(arguments As String) As Integer
        ' The working folder is the test folder, so ESCOM's control files and logs and the scale_…
        ' memory folders all land there.
        Dim start As New ProcessStartInfo("mono") With {.WorkingDirectory = folder, .RedirectStandardOutput = True}
        start.ArgumentList.Add(IO.Path.Combine(root, "src", "bin", bin.Parent.Name, "net48", "ESCOM.exe"))
        ' Empty entries are dropped, so "" starts ESCOM with no arguments; no single argument can
        ' contain a space.
        For Each argument In arguments.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            start.ArgumentList.Add(argument)
        Next
        ' MONO_IOMAP=all lets mono resolve the backslash paths in the arguments, such as
        ' .\Folder_Data\, on this file system.
        start.Environment("MONO_IOMAP") = "all"
        Using run = Process.Start(start)
            ' Output is read while the process runs so a full pipe cannot stall it; after 60
            ' seconds the whole process tree is killed.
            Dim reading = run.StandardOutput.ReadToEndAsync()
            If Not run.WaitForExit(60000) Then run.Kill(True)
            output = reading.Result
            ' The untimed wait makes sure the process has fully exited before ExitCode is read,
            ' including after a kill.
            run.WaitForExit()
            Return run.ExitCode
        End Using
    End Function

    Private Function Place(name As String) As String
        Return IO.Path.Combine(folder, name)
    End Function

    Private Sub Put(name As String, content As String)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Place(name)))
        ' Latin1 writes each character as one byte, so ChrW(0), ChrW(200) and ChrW(255) reach the
        ' file unchanged and the byte comparisons check an exact copy.
        IO.File.WriteAllText(Place(name), content, Text.Encoding.Latin1)
    End Sub

    ''' <summary>
    ''' A successful run removes the two control files ESCOM writes for the scale program and leaves
    ''' no com_err.log.
    ''' </summary>
    Private Sub AssertSucceeded()
        Assert.Contains("Last operation has been successful.", output)
        Assert.False(IO.File.Exists(Place("com_err.log")))
        Assert.False(IO.File.Exists(Place("SWC_ANW.anw")))
        Assert.False(IO.File.Exists(Place("SWC_VOR.dat")))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("/?")>
    <InlineData("/SS /int_COM1:9600")>
    Public Sub UsageIsShownForNoArgumentsHelpOrAMissingArgument(arguments As String)
        ' Usage counts as a normal run and exits 0.
        Assert.Equal(0, Escom(arguments))
        Assert.Contains("Usage: escom.exe /transcmd /int /sxloc /sxdata", output)
        Assert.False(IO.File.Exists(Place("com_err.log")))
    End Sub

    <Fact>
    Public Sub SendOverSerialStoresEachFileOnTheScale()
        Put("Folder_Data/PLST", "plu" & ChrW(0) & ChrW(255))
        Put("Folder_Data/KFLO.W01", "configuration")

        ' PLST and KFLO are sent in one run; KFLO goes with its .W01 suffix.
        Assert.Equal(0, Escom("/SS /int_COM1:9600 /.\Folder_Data\ /PLST:KFLO"))

        AssertSucceeded()
        Assert.Equal(IO.File.ReadAllBytes(Place("Folder_Data/PLST")), IO.File.ReadAllBytes(Place("scale_COM1/PLST")))
        Assert.Equal(IO.File.ReadAllBytes(Place("Folder_Data/KFLO.W01")), IO.File.ReadAllBytes(Place("scale_COM1/KFLO.W01")))
        ' The scale program's swc_bat.log is folded into com_log.log under its name and then
        ' removed.
        Dim log = IO.File.ReadAllText(Place("com_log.log"))
        Assert.Contains("swc_bat.log", log)
        Assert.Contains("S PLSTO < .\Folder_Data\PLST", log)
        Assert.False(IO.File.Exists(Place("swc_bat.log")))
    End Sub

    <Fact>
    Public Sub ALogThatCannotBeOpenedIsPassedOver()
        ' A link to a missing target cannot be opened, so com_log.log ends with the bare name and
        ' an empty line.
        IO.File.CreateSymbolicLink(Place("swc_cmd.log"), "missing")
        Put("PLST", "plu")

        Assert.Equal(0, Escom("/SS /int_COM1:9600 /PLST"))

        AssertSucceeded()
        Assert.EndsWith("swc_cmd.log" & vbCrLf & vbCrLf, IO.File.ReadAllText(Place("com_log.log")))
    End Sub

    <Fact>
    Public Sub SendOverEthernetTakesTheAddressFromTheInterfaceFile()
        ' Only the first line of the interface file is read as the address; it names the scale
        ' folder.
        Put("scale.txt", "127.0.0.1" & vbLf & "ignored")
        Put("Folder_Data/PLST", "plu")

        Assert.Equal(0, Escom("/SE /dat_scale.txt /.\Folder_Data\ /PLST"))

        AssertSucceeded()
        Assert.Equal("plu", IO.File.ReadAllText(Place("scale_127.0.0.1/PLST")))
    End Sub

    <Fact>
    Public Sub RetrieveOverSerialGivesBackWhatWasSentIntoANewFolder()
        Put("Folder_Data/PLST", "plu" & ChrW(200))
        Put("Folder_Data/KFLO.W01", "first")
        Put("Folder_Data/KFLO.W02", "second")
        Assert.Equal(0, Escom("/SS /int_COM1:9600 /.\Folder_Data\ /PLST:KFLO"))

        ' The names are asked for in the other order, and the target folder Back does not exist
        ' yet.
        Assert.Equal(0, Escom("/RS /int_COM1:9600 /.\Back\ /KFLO:PLST"))

        AssertSucceeded()
        For Each name In {"PLST", "KFLO.W01", "KFLO.W02"}
            Assert.Equal(IO.File.ReadAllBytes(Place("Folder_Data/" & name)), IO.File.ReadAllBytes(Place("Back/" & name)))
        Next
    End Sub

    <Fact>
    Public Sub RetrieveOverEthernetOfAReportUsesItsParameterFile()
        ' The report's parameter file sits in the current folder, and the scale memory is filled
        ' by hand.
        Put("PLUM_P", "parameters")
        Put("scale_127.0.0.1/PLUM", "PLU report")

        Assert.Equal(0, Escom("/RE /int_127.0.0.1 /.\Reports\ /PLUM"))

        AssertSucceeded()
        Assert.Equal("PLU report", IO.File.ReadAllText(Place("Reports/PLUM")))
    End Sub

    <Fact>
    Public Sub ThreeArgumentsSendFromTheCurrentFolder()
        Put("PLST", "plu")

        Assert.Equal(0, Escom("/SS /int_COM1:9600 /PLST"))

        AssertSucceeded()
        Assert.Equal("plu", IO.File.ReadAllText(Place("scale_COM1/PLST")))
        Assert.Contains("S PLSTO < PLST", IO.File.ReadAllText(Place("com_log.log")))
    End Sub

    <Theory>
    <InlineData("/RS /int_COM1:9600 /.\Back\ /PLST", "H PLST > .\Back\PLST | record PLST is not on the scale")>
    <InlineData("/RE /int_127.0.0.1 /.\Reports\ /PLUM", "parameter file PLUM_P not found")>
    Public Sub AFailedTransferCopiesItsErrorLogAndExitsOne(arguments As String, logged As String)
        ' PLUM is on the scale in both cases, so the first fails only because PLST is missing and
        ' the second only because PLUM_P is absent.
        Put("scale_127.0.0.1/PLUM", "PLU report")

        Assert.Equal(1, Escom(arguments))

        Assert.Contains("Last operation had errors.", output)
        Assert.Contains(logged, IO.File.ReadAllText(Place("com_err.log")))
        ' ESCOM copies swc_err.log into com_err.log and removes it.
        Assert.False(IO.File.Exists(Place("swc_err.log")))
        Assert.False(IO.File.Exists(Place("SWC_ANW.anw")))
    End Sub

    <Theory>
    <InlineData("Fce32.dll", "/SS /int_COM1:9600 /PLST", "Fce32.dll not found.")>
    <InlineData("", "/SX /int_COM1:9600 /PLST", "Invalid parameter </SX>.")>
    <InlineData("", "/SS /int_COM1 /PLST", "Invalid parameter </int_COM1>.")>
    <InlineData("", "/SE /int_localhost /PLST", "Invalid parameter </int_localhost>.")>
    <InlineData("", "/SS /com_COM1:9600 /PLST", "Invalid parameter </com_COM1:9600>.")>
    <InlineData("", "/SS /dat_missing.txt /PLST", "Interface File not found.")>
    <InlineData("", "/SS /dat_scale.txt /PLST", "Invalid Interface File <scale.txt>.")>
    <InlineData("", "/SS /int_COM1:9600 /PLST:ABCD", "Invalid parameter <ABCD>.")>
    <InlineData("", "/SS /int_COM1:9600 /PLST:", "Invalid parameter <PLST:>.")>
    Public Sub AnInvalidRunIsLoggedAndExitsOne(removed As String, arguments As String, message As String)
        If removed <> "" Then IO.File.Delete(Place(removed))
        ' The same one-line address file that works with /SE is rejected under /SS.
        Put("scale.txt", "127.0.0.1")
        Put("PLST", "plu")

        Assert.Equal(1, Escom(arguments))

        Assert.Contains("Last operation had errors.", output)
        Dim log = IO.File.ReadAllLines(Place("com_err.log"))
        ' The error log starts with four fixed lines, then a timestamped message.
        Assert.Equal({"Error file from ESCOM", "", "ESCOM : version 1.0.0.0", ""}, log.Take(4))
        Assert.Matches("^\d\d\.\d\d\.\d\d \d\d:\d\d:\d\d \| " & Text.RegularExpressions.Regex.Escape(message) & "$", log(4))
        ' No scale folder means the scale program was never given a D line.
        Assert.False(IO.Directory.Exists(Place("scale_COM1")))
    End Sub

End Class
