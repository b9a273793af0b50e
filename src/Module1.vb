''' <summary>
''' Runs a command-line data transfer. Main reads three or four slash-prefixed arguments from the
''' process command line into module-level fields and checks them. Create_SwcANW and Create_SwcVOR
''' then write two control files, SWC_ANW.anw and SWC_VOR.dat, in the current directory.
''' Execute_Swc_bat starts SWC_BAT, waits for it, and copies its log files into com_err.log and
''' com_log.log. Main leaves by GoTo to a usage block or an error block, and the two file writers
''' trust the fields because they run only after every check has passed. Delete_SystemFiles runs at
''' the start and on each exit path, so the append-mode control files never keep content from an
''' earlier run.
''' </summary>
Module Module1

    ''' <summary>
    ''' Two-letter transmission command such as "SS". Its first letter, S or R, picks send or
    ''' retrieve lines in Create_SwcANW. Its second letter, S or E, picks the serial or Ethernet
    ''' interface checks in Main and the "D 2" or "D 1" interface line in Create_SwcANW.
    ''' </summary>
    Dim transmissioncommand As String = Nothing
    ''' <summary>
    ''' Interface argument, still carrying its "int_" or "dat_" prefix. Main checks it and
    ''' Create_SwcANW branches on the prefix, then strips "int_" in place. After Create_SwcANW runs,
    ''' this field no longer holds the argument as typed.
    ''' </summary>
    Dim interfacesettings As String = Nothing
    ''' <summary>
    ''' Optional folder for the data files. Main creates the folder if it is missing, then
    ''' overwrites this field with " &lt; " or " &gt; " followed by the folder. Create_SwcANW
    ''' splices that text directly between a command and a file name.
    ''' </summary>
    Dim sxlocation As String = Nothing
    ''' <summary>
    ''' Colon-separated list of four-letter codes, such as "PLST:KFLO". Main checks each code
    ''' against a fixed list. Create_SwcANW then tests the whole string with Contains for every code
    ''' it knows, so the lines it writes follow the code's fixed order, not the order typed here.
    ''' </summary>
    Dim sxdata As String = Nothing

    ''' <summary>
    ''' Parses and checks the command line, then builds the control files and hands over to
    ''' Execute_Swc_bat. Missing or help arguments go to DisplayUsage, which exits with code 0.
    ''' Invalid ones go to ErrorMessage, which writes com_err.log and exits with code 1. Every check
    ''' must pass before Create_SwcANW and Create_SwcVOR run, because neither repeats these checks
    ''' and both read the shared fields directly.
    ''' </summary>
    Sub Main()
        ' strprocdata is scratch text reused by each step. lastchar collects the current token
        ' while a string is scanned character by character. x is the scan position and y the
        ' positional field to fill next.
        Dim strargs, strprocdata, lastchar As String
        Dim strerrormsg As String = Nothing
        Dim x, y As Integer

        'Delete previous Log files 
        If IO.File.Exists(CurDir() & "\com_err.log") Then IO.File.Delete(CurDir() & "\com_err.log")
        ' Clearing com_err.log on the line above matters because Execute_Swc_bat judges the whole
        ' run only by whether com_err.log exists at the end. A file left from an earlier run would
        ' make a clean transfer exit with code 1. swc_err.log is cleared here so that only this
        ' run's output can be copied into it.
        If IO.File.Exists(CurDir() & "\swc_err.log") Then IO.File.Delete(CurDir() & "\swc_err.log")
        'Delete SWC_ANW.anw and SWC_VOR.dat
        Delete_SystemFiles()

        strprocdata = Nothing

        'Check for System Files
        If Not IO.File.Exists(CurDir() & "\Fce32.dll") Then
            ' Existence is checked in the current working directory, not the program's own folder,
            ' and this module never loads the DLL. A missing file ends the run through
            ' ErrorMessage with exit code 1 before any control file is written.
            strerrormsg = "Fce32.dll not found."
            GoTo ErrorMessage
        End If
        ' Execute_Swc_bat later starts SWC_BAT through Shell, so its absence is caught here,
        ' before the control files are built.
        If Not IO.File.Exists(CurDir() & "\Swc_bat.exe") Then
            strerrormsg = "Swc_bat.exe not found."
            GoTo ErrorMessage
        End If

        'Read Command Line
        strargs = Command()

        'No Command
        If strargs = Nothing Then GoTo DisplayUsage
        'Help
        If strargs = "/?" Then GoTo DisplayUsage

        ' Reaching this point means Command() returned text other than "/?". An empty command line
        ' has already gone to usage, because comparing a String to Nothing with = treats Nothing
        ' as an empty string.
        strprocdata = Nothing
        lastchar = Nothing
        ' y numbers the positional fields: 1 is the transmission command, 2 the interface, 3 the
        ' folder or data list, and 4 the data list.
        y = 1

        'Process args
        strargs = strargs & " e"
        ' The " e" appended above makes sure the last real argument is followed by a space, since
        ' only a space stores a token. The trailing "e" is collected into lastchar and dropped
        ' when the loop ends. For "/SS /int_COM1:9600 /.\data\ /PLST", each space stores the
        ' collected token: transmissioncommand "SS", interfacesettings "int_COM1:9600", sxlocation
        ' ".\data\" and sxdata "PLST". y ends at 5.
        For x = 1 To Len(strargs)
            strprocdata = Mid(strargs, x, 1)
            ' A slash replaces whatever was collected since the last space. Each token therefore
            ' keeps only the text from its last slash on.
            If strprocdata = "/" Then
                lastchar = strprocdata
            ElseIf strprocdata = " " Then
                ' Fields are filled strictly by position. Once y passes 4 no branch matches, so a
                ' fifth or later argument is never stored.
                If y = 1 Then
                    ' The leading slash is stripped when a token is stored. Because a slash also
                    ' restarts the token, a leading slash is the only one a token can hold.
                    transmissioncommand = lastchar.Replace("/", "")
                    lastchar = Nothing
                    y = y + 1
                ElseIf y = 2 Then
                    interfacesettings = lastchar.Replace("/", "")
                    lastchar = Nothing
                    y = y + 1
                ElseIf y = 3 Then
                    sxlocation = lastchar.Replace("/", "")
                    lastchar = Nothing
                    y = y + 1
                ElseIf y = 4 Then
                    sxdata = lastchar.Replace("/", "")
                    lastchar = Nothing
                    y = y + 1
                End If
            Else
                ' Any other character, including ':' and '\', extends the current token. That
                ' keeps paths and colon lists whole, while a space inside them would split them
                ' and shift every later field.
                lastchar = lastchar & strprocdata
            End If
        Next
        'Special Case for y = 4
        If y = 4 Then
            ' With exactly three arguments y stops at 4, meaning the third token went into
            ' sxlocation. That token is treated as the data list instead and the folder is left
            ' empty. "/RS /int_COM1:9600 /PLUM" therefore writes its retrieve line without a
            ' folder. A third argument meant as a folder is checked as codes and rejected.
            sxdata = sxlocation
            sxlocation = Nothing
        End If

        'Check Transmission Command
        strprocdata = Nothing
        ' An empty transmission command shows usage rather than an error.
        If transmissioncommand = Nothing Then GoTo DisplayUsage
        ' Only these four exact, case-sensitive values pass, so "ss" or "SX" falls through to the
        ' error below. Later code reads the two letters separately by position, so any new value
        ' must keep S/R first and S/E second.
        If transmissioncommand = "SS" Then GoTo ChkInterface
        If transmissioncommand = "SE" Then GoTo ChkInterface
        If transmissioncommand = "RS" Then GoTo ChkInterface
        If transmissioncommand = "RE" Then GoTo ChkInterface
        ' The message rebuilds the argument with its slash, for example "Invalid parameter
        ' </SX>.". It goes to com_err.log, not to the console.
        strerrormsg = "Invalid parameter </" & transmissioncommand & ">."
        GoTo ErrorMessage

        'Check Interface Settings
ChkInterface: strprocdata = Nothing
        ' Reached only with a valid transmission command. A missing interface argument, which
        ' means only one argument was supplied, shows usage.
        If interfacesettings = Nothing Then GoTo DisplayUsage
        'Specify Interface Settings
        If Mid(interfacesettings, 1, 4) = "int_" Then
            ' The second command letter decides the checks: 'S' for serial, 'E' for Ethernet. The
            ' checks only look for marker substrings and do not parse the port, rate or host.
            If Mid(transmissioncommand, 2, 1) = "S" Then
                '/int_COM1:9600/SS, Send, using the Serial Interface
                If Not interfacesettings.Contains("COM") Then
                    ' The serial form needs both "COM" and ":" somewhere in the text.
                    ' "int_COM1:9600" passes, while "int_COM1" fails at the colon check. The
                    ' rewrite in Create_SwcANW relies on both markers being present.
                    strerrormsg = "Invalid parameter </" & interfacesettings & ">."
                    GoTo ErrorMessage
                Else
                    ' The colon is required because Create_SwcANW turns it into the comma between
                    ' port and rate.
                    If Not interfacesettings.Contains(":") Then
                        strerrormsg = "Invalid parameter </" & interfacesettings & ">."
                        GoTo ErrorMessage
                    End If
                End If
            ElseIf Mid(transmissioncommand, 2, 1) = "E" Then
                '/int_10.1.1.60/SE, Send, using the Ethernet Interface
                If Not interfacesettings.Contains(".") Then
                    ' The Ethernet form only needs a dot, so any dotted text passes. Create_SwcANW
                    ' copies everything after "int_" unchanged into the interface line.
                    strerrormsg = "Invalid parameter </" & interfacesettings & ">."
                    GoTo ErrorMessage
                End If
            End If
        ElseIf Mid(interfacesettings, 1, 4) = "dat_" Then
            'Check if File Exists
            If Not IO.File.Exists(CurDir() & "\" & Mid(interfacesettings, 5, Len(interfacesettings))) Then
                ' The file name is everything from position 5 on, so "dat_port.txt" names port.txt
                ' in the current directory. Arguments split on spaces, so the name cannot contain
                ' one, as the usage text warns.
                strerrormsg = "Interface File not found."
                GoTo ErrorMessage
            End If
            strprocdata = Nothing
            ' Only the first line of the file is used, and the reader is closed right away.
            ' Create_SwcANW opens the same file and reads that line again, so the file must not
            ' change between the two reads.
            Dim objReader As New IO.StreamReader(CurDir() & "\" & Mid(interfacesettings, 5, Len(interfacesettings)))
            strprocdata = objReader.ReadLine()
            objReader.Close()
            'Verify Contents of File
            If strprocdata = Nothing Then
                ' ReadLine returns Nothing for an empty file, and a blank first line also compares
                ' equal to Nothing, so both are rejected here.
                strerrormsg = "Invalid Interface File <" & Mid(interfacesettings, 5, Len(interfacesettings)) & ">."
                GoTo ErrorMessage
            End If
            ' The file's first line gets the same marker checks as an "int_" argument, but it
            ' carries no prefix: "COM1:9600" for serial, or dotted text for Ethernet.
            If Mid(transmissioncommand, 2, 1) = "S" Then
                If Not strprocdata.Contains("COM") Then
                    strerrormsg = "Invalid Interface File <" & Mid(interfacesettings, 5, Len(interfacesettings)) & ">."
                    GoTo ErrorMessage
                Else
                    If Not strprocdata.Contains(":") Then
                        strerrormsg = "Invalid Interface File <" & Mid(interfacesettings, 5, Len(interfacesettings)) & ">."
                        GoTo ErrorMessage
                    End If
                End If
            ElseIf Mid(transmissioncommand, 2, 1) = "E" Then
                '10.1.1.60, Send, using the Ethernet Interface
                If Not strprocdata.Contains(".") Then
                    strerrormsg = "Invalid Interface File <" & Mid(interfacesettings, 5, Len(interfacesettings)) & ">."
                    GoTo ErrorMessage
                End If
            End If
        Else
            ' The prefix test is case-sensitive, so "INT_..." or a bare "COM1:9600" lands here.
            strerrormsg = "Invalid parameter </" & interfacesettings & ">."
            GoTo ErrorMessage
        End If

' From here on sxlocation changes meaning. It stops being a folder and becomes the
' direction-and-folder text that Create_SwcANW places between a command and a file name.
ChkSxData: 'Check SX Location
        ' An empty folder argument counts as none, because = Nothing also matches an empty string.
        If Not sxlocation = Nothing Then
            'Check if Folder Exists, if not, try to create it
            If Not IO.Directory.Exists(sxlocation) Then MkDir(sxlocation)
            ' The folder is created above while sxlocation still holds the plain path; only then
            ' is the direction marker added. With SS and ".\data\" the field becomes " < .\data\",
            ' so a send line reads "S PLSTO < .\data\PLST". No separator is added before the file
            ' name, so the folder needs its own trailing backslash, as in the usage sample.
            If transmissioncommand = "SS" Then
                sxlocation = " < " & sxlocation
            ElseIf transmissioncommand = "SE" Then
                sxlocation = " < " & sxlocation
            ElseIf transmissioncommand = "RS" Then
                sxlocation = " > " & sxlocation
            ElseIf transmissioncommand = "RE" Then
                sxlocation = " > " & sxlocation
            End If
        Else
            ' Without a folder only the marker is kept. The send line for PLST then becomes "S
            ' PLSTO < PLST", naming the file with no folder part.
            If transmissioncommand = "SS" Then
                sxlocation = " < "
            ElseIf transmissioncommand = "SE" Then
                sxlocation = " < "
            ElseIf transmissioncommand = "RS" Then
                sxlocation = " > "
            ElseIf transmissioncommand = "RE" Then
                sxlocation = " > "
            End If
        End If

        'Check SX File/s
        strprocdata = Nothing
        ' With no data list, for example when only two arguments were supplied, usage is shown.
        If sxdata = Nothing Then GoTo DisplayUsage
        lastchar = Nothing
        ' Splits the list on ':' and checks each code, comparing whole codes and case-sensitively.
        ' For "PLST:KFLO", characters collect into "PLST", and the ':' checks that code and clears
        ' it. Then "KFL" collects, and the last character completes "KFLO" for its check.
        For x = 1 To Len(sxdata)
            strprocdata = Mid(sxdata, x, 1)
            ' The last character has no ':' after it, so it is added here and the final code is
            ' checked. The branch further down then appends the same character to the cleared
            ' token, which has no effect because the loop ends. A list ending in ':' keeps the
            ' colon in its last token, so "PLST:" is reported as "<PLST:>".
            If x = Len(sxdata) Then
                lastchar = lastchar & strprocdata
                ' An accepted code matches one of these empty branches and nothing happens; only
                ' the final Else acts. This list is repeated for the ':' case below. A new code
                ' must be added to both copies and get its own If block in Create_SwcANW.
                ' Otherwise it is rejected here, or it is accepted but adds no transfer line.
                If lastchar = "KFGL" Then
                ElseIf lastchar = "INBE" Then
                ElseIf lastchar = "KFGB" Then
                ElseIf lastchar = "KFLO" Then
                ElseIf lastchar = "KFTF" Then
                ElseIf lastchar = "KONF" Then
                ElseIf lastchar = "KFLB" Then
                ElseIf lastchar = "MPST" Then
                ElseIf lastchar = "KNST" Then
                ElseIf lastchar = "KNUD" Then
                ElseIf lastchar = "HKST" Then
                ElseIf lastchar = "AKST" Then
                ElseIf lastchar = "DVST" Then
                ElseIf lastchar = "ESST" Then
                ElseIf lastchar = "LZST" Then
                ElseIf lastchar = "MDST" Then
                ElseIf lastchar = "STST" Then
                ElseIf lastchar = "ABST" Then
                ElseIf lastchar = "ATST" Then
                ElseIf lastchar = "BEST" Then
                ElseIf lastchar = "COST" Then
                ElseIf lastchar = "EAST" Then
                ElseIf lastchar = "ETST" Then
                ElseIf lastchar = "FEST" Then
                ElseIf lastchar = "FOST" Then
                ElseIf lastchar = "FUCO" Then
                ElseIf lastchar = "FUCU" Then
                ElseIf lastchar = "FUCN" Then
                ElseIf lastchar = "FUGL" Then
                ElseIf lastchar = "FWST" Then
                ElseIf lastchar = "FTST" Then
                ElseIf lastchar = "HAST" Then
                ElseIf lastchar = "HWST" Then
                ElseIf lastchar = "KASF" Then
                ElseIf lastchar = "KAST" Then
                ElseIf lastchar = "KFST" Then
                ElseIf lastchar = "KUST" Then
                ElseIf lastchar = "LAST" Then
                ElseIf lastchar = "LOST" Then
                ElseIf lastchar = "LDVT" Then
                ElseIf lastchar = "LWST" Then
                ElseIf lastchar = "MAST" Then
                ElseIf lastchar = "MWST" Then
                ElseIf lastchar = "NFST" Then
                ElseIf lastchar = "NTST" Then
                ElseIf lastchar = "PLSN" Then
                ElseIf lastchar = "PLST" Then
                ElseIf lastchar = "PLSO" Then
                ElseIf lastchar = "PLSF" Then
                ElseIf lastchar = "REST" Then
                ElseIf lastchar = "SCST" Then
                ElseIf lastchar = "TARA" Then
                ElseIf lastchar = "TREU" Then
                ElseIf lastchar = "TRST" Then
                ElseIf lastchar = "VAST" Then
                ElseIf lastchar = "WGST" Then
                ElseIf lastchar = "ZAHL" Then
                ElseIf lastchar = "ZAST" Then
                ElseIf lastchar = "BIST" Then
                ElseIf lastchar = "DEVT" Then
                ElseIf lastchar = "FUGU" Then
                ElseIf lastchar = "HSST" Then
                ElseIf lastchar = "MASU" Then
                ElseIf lastchar = "OBST" Then
                ElseIf lastchar = "RPTT" Then
                ElseIf lastchar = "SBST" Then
                ElseIf lastchar = "UDCT" Then
                ElseIf lastchar = "VPST" Then
                ElseIf lastchar = "VZST" Then
                ElseIf lastchar = "VWST" Then
                ElseIf lastchar = "ABUM" Then
                ElseIf lastchar = "BEUM" Then
                ElseIf lastchar = "EAUM" Then
                ElseIf lastchar = "FBUM" Then
                ElseIf lastchar = "GTOT" Then
                ElseIf lastchar = "HAUM" Then
                ElseIf lastchar = "HKUM" Then
                ElseIf lastchar = "HWUM" Then
                ElseIf lastchar = "KAUM" Then
                ElseIf lastchar = "KNUM" Then
                ElseIf lastchar = "KSUM" Then
                ElseIf lastchar = "MWUM" Then
                ElseIf lastchar = "PLUM" Then
                ElseIf lastchar = "TPUM" Then
                ElseIf lastchar = "WGUM" Then
                ElseIf lastchar = "ZAUM" Then
                ElseIf lastchar = "BOKA" Then
                ElseIf lastchar = "ZEST" Then
                ElseIf lastchar = "WARE" Then
                Else
                    ' The message shows the rejected token as collected, without the colon that
                    ' ended it.
                    strerrormsg = "Invalid parameter <" & lastchar & ">."
                    GoTo ErrorMessage
                End If
                ' Clearing the token after an accepted final code leaves nothing pending when the
                ' loop ends.
                lastchar = Nothing
            End If
            ' A colon ends the current code. Two colons in a row leave lastchar Nothing, which
            ' matches no branch and is reported as "<>".
            If strprocdata = ":" Then
                ' Same accepted codes as the list above. The two copies must stay identical, or a
                ' code would pass only when it comes last in the list, or only when it does not.
                If lastchar = "KFGL" Then
                ElseIf lastchar = "INBE" Then
                ElseIf lastchar = "KFGB" Then
                ElseIf lastchar = "KFLO" Then
                ElseIf lastchar = "KFTF" Then
                ElseIf lastchar = "KONF" Then
                ElseIf lastchar = "KFLB" Then
                ElseIf lastchar = "MPST" Then
                ElseIf lastchar = "KNST" Then
                ElseIf lastchar = "KNUD" Then
                ElseIf lastchar = "HKST" Then
                ElseIf lastchar = "AKST" Then
                ElseIf lastchar = "DVST" Then
                ElseIf lastchar = "ESST" Then
                ElseIf lastchar = "LZST" Then
                ElseIf lastchar = "MDST" Then
                ElseIf lastchar = "STST" Then
                ElseIf lastchar = "ABST" Then
                ElseIf lastchar = "ATST" Then
                ElseIf lastchar = "BEST" Then
                ElseIf lastchar = "COST" Then
                ElseIf lastchar = "EAST" Then
                ElseIf lastchar = "ETST" Then
                ElseIf lastchar = "FEST" Then
                ElseIf lastchar = "FOST" Then
                ElseIf lastchar = "FUCO" Then
                ElseIf lastchar = "FUCU" Then
                ElseIf lastchar = "FUCN" Then
                ElseIf lastchar = "FUGL" Then
                ElseIf lastchar = "FWST" Then
                ElseIf lastchar = "FTST" Then
                ElseIf lastchar = "HAST" Then
                ElseIf lastchar = "HWST" Then
                ElseIf lastchar = "KASF" Then
                ElseIf lastchar = "KAST" Then
                ElseIf lastchar = "KFST" Then
                ElseIf lastchar = "KUST" Then
                ElseIf lastchar = "LAST" Then
                ElseIf lastchar = "LOST" Then
                ElseIf lastchar = "LDVT" Then
                ElseIf lastchar = "LWST" Then
                ElseIf lastchar = "MAST" Then
                ElseIf lastchar = "MWST" Then
                ElseIf lastchar = "NFST" Then
                ElseIf lastchar = "NTST" Then
                ElseIf lastchar = "PLSN" Then
                ElseIf lastchar = "PLST" Then
                ElseIf lastchar = "PLSO" Then
                ElseIf lastchar = "PLSF" Then
                ElseIf lastchar = "REST" Then
                ElseIf lastchar = "SCST" Then
                ElseIf lastchar = "TARA" Then
                ElseIf lastchar = "TREU" Then
                ElseIf lastchar = "TRST" Then
                ElseIf lastchar = "VAST" Then
                ElseIf lastchar = "WGST" Then
                ElseIf lastchar = "ZAHL" Then
                ElseIf lastchar = "ZAST" Then
                ElseIf lastchar = "BIST" Then
                ElseIf lastchar = "DEVT" Then
                ElseIf lastchar = "FUGU" Then
                ElseIf lastchar = "HSST" Then
                ElseIf lastchar = "MASU" Then
                ElseIf lastchar = "OBST" Then
                ElseIf lastchar = "RPTT" Then
                ElseIf lastchar = "SBST" Then
                ElseIf lastchar = "UDCT" Then
                ElseIf lastchar = "VPST" Then
                ElseIf lastchar = "VZST" Then
                ElseIf lastchar = "VWST" Then
                ElseIf lastchar = "ABUM" Then
                ElseIf lastchar = "BEUM" Then
                ElseIf lastchar = "EAUM" Then
                ElseIf lastchar = "FBUM" Then
                ElseIf lastchar = "GTOT" Then
                ElseIf lastchar = "HAUM" Then
                ElseIf lastchar = "HKUM" Then
                ElseIf lastchar = "HWUM" Then
                ElseIf lastchar = "KAUM" Then
                ElseIf lastchar = "KNUM" Then
                ElseIf lastchar = "KSUM" Then
                ElseIf lastchar = "MWUM" Then
                ElseIf lastchar = "PLUM" Then
                ElseIf lastchar = "TPUM" Then
                ElseIf lastchar = "WGUM" Then
                ElseIf lastchar = "ZAUM" Then
                ElseIf lastchar = "BOKA" Then
                ElseIf lastchar = "ZEST" Then
                ElseIf lastchar = "WARE" Then
                Else
                    ' For "XXXX:PLST" this reports "<XXXX>" as soon as the first colon is reached,
                    ' before PLST is looked at.
                    strerrormsg = "Invalid parameter <" & lastchar & ">."
                    GoTo ErrorMessage
                End If
                ' Clearing after an accepted code starts the next code empty.
                lastchar = Nothing
            Else
                ' Characters other than ':' build up the current code.
                lastchar = lastchar & strprocdata
            End If
        Next

        'Create SX Files
        Create_SwcANW()
        ' Both control files are built only after every check has passed. They do not depend on
        ' each other, but both must exist before Execute_Swc_bat starts SWC_BAT. Execute_Swc_bat
        ' ends the process itself with Environment.Exit, so the Exit Sub after it is not normally
        ' reached.
        Create_SwcVOR()

        'Execute Communication
        Execute_Swc_bat()

        'End
        Exit Sub

' Usage is shown for no arguments, for "/?", or for any missing required argument. The process
' then exits with code 0 even though nothing was transferred.
DisplayUsage:   'Display Usage
        ' The version comes from the assembly metadata; the same value is stamped into com_err.log
        ' entries and the SWC_ANW.anw header.
        Console.WriteLine("ESCOM     version " & My.Application.Info.Version.ToString())
        Console.WriteLine("Copyright (c) IXNENOR South East Asia Pte. Ltd. 2007")
        Console.WriteLine("")
        ' The arguments are positional. The names shown here are labels only, and the parser never
        ' reads them.
        Console.WriteLine("Usage: escom.exe /transcmd /int /sxloc /sxdata")
        Console.WriteLine("")
        Console.WriteLine("Parameters:")
        Console.WriteLine("     /transcmd: Transmission Command")
        Console.WriteLine("          Send through Serial Interface = /SS")
        Console.WriteLine("          Send through Ethernet Interface = /SE")
        Console.WriteLine("          Retrieve through Serial Interface = /RS")
        Console.WriteLine("          Retrieve through Ethernet Interface = /RE")
        Console.WriteLine("     /int: Interface")
        Console.WriteLine("          Specify Serial Interface = /int_<COM Port>:<Baud Rate>")
        Console.WriteLine("          Specify Ethernet Interface = /int_<IP Address>")
        Console.WriteLine("          Specify Interface File = /dat_<Interface File>")
        ' Spaces split arguments, so a name with a space becomes two tokens and shifts every later
        ' field.
        Console.WriteLine("          NOTE: Interface Filename should contain no spaces.")
        Console.WriteLine("     /sxloc: Location where to PUT or GET the Header Files.")
        Console.WriteLine("          Sample Format = /.\Folder_Data\")
        Console.WriteLine("          NOTE: Folder Name should contain no spaces.")
        Console.WriteLine("     /sxdata: Ixnenor Header Files to Send or Retrieve")
        ' Codes are joined with ':', and each must be one of the codes accepted in Main.
        Console.WriteLine("          Sample Format = /PLST:KFLO:PLUM:BOKA")
        ' For report codes, Create_SwcANW writes "/PARA=<code>_P" into the retrieve line, so the
        ' transfer refers to this parameter file. Nothing here checks that the file exists.
        Console.WriteLine("          NOTE: Parameter File should be present for Sales Data,")
        Console.WriteLine("                filename = <Sales Data>_P.")
        Console.WriteLine("")
        Console.WriteLine("Copyright (c) IXNENOR South East Asia Pte. Ltd. 2007")

        'Delete SWC_ANW.anw and SWC_VOR.dat
        Delete_SystemFiles()
        ' Exit code 0 lets a caller tell a usage display from ErrorMessage's code 1. The control
        ' files are removed first, although in this run none has been written before this point.
        Environment.Exit(0)

' Every check failure jumps here with strerrormsg set. The log is opened in Append mode, so the
' entry is added to whatever the file already holds; since Main deleted the file at start, it
' normally holds only this entry.
ErrorMessage:   'Error Messages
        ' File number 1 is free because no other file is open when Main jumps here. Create_SwcANW,
        ' Create_SwcVOR and Execute_Swc_bat use the same number only later, on the success path.
        FileOpen(1, CurDir() & "\com_err.log", OpenMode.Append, OpenAccess.ReadWrite, OpenShare.Shared)
        ' The entry starts with a fixed title, a blank line, the program version and another blank
        ' line, then the timestamped message.
        strprocdata = "Error file from ESCOM"
        PrintLine(1, strprocdata)
        strprocdata = ""
        PrintLine(1, strprocdata)
        strprocdata = "ESCOM : version " & My.Application.Info.Version.ToString()
        PrintLine(1, strprocdata)
        strprocdata = ""
        PrintLine(1, strprocdata)
        ' Date and time are formatted separately, as day.month.two-digit-year and 24-hour time,
        ' then joined with " | " in front of the message.
        strprocdata = Format(Now, "dd.MM.yy") & " " & Format(Now, "HH:mm:ss") & " | " & strerrormsg
        PrintLine(1, strprocdata)
        FileClose(1)
        ' Only this fixed notice reaches the console; the reason is in the log.
        Console.WriteLine("Last operation had errors.  Please check the error log (com_err.log) for details.")

        'Delete SWC_ANW.anw and SWC_VOR.dat
        Delete_SystemFiles()
        ' Exit code 1 marks failure, the same code Execute_Swc_bat uses when com_err.log exists
        ' after the transfer.
        Environment.Exit(1)
    End Sub

    Private Sub Create_SwcVOR()
        ' Append mode would add to an existing file. Delete_SystemFiles at the start of Main
        ' removes any earlier copy, so the table appears only once. This method must not run while
        ' file number 1 is open elsewhere.
        FileOpen(1, CurDir() & "\SWC_VOR.dat", OpenMode.Append, OpenAccess.ReadWrite, OpenShare.Shared)

        Dim strwritedata As String

        strwritedata = "/*   *** SWC_VOR.dat ***"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/*   IXNENOR Basic Management Software"
        PrintLine(1, strwritedata)
        strwritedata = "/*   Developed by: Jordan P. Reyes"
        PrintLine(1, strwritedata)
        strwritedata = "/*   IXNENOR Philippines"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        ' The first block uses group letter N. The data codes that follow use H, and the later
        ' sections use S with a name extended by 'O'.
        strwritedata = "S N INIT    [N INIT]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S N PROG    [N PROG]       /* Program Version"
        PrintLine(1, strwritedata)
        strwritedata = "S N TIME    [N TIME]       /* Timer for HDLC-Protokoll"
        PrintLine(1, strwritedata)
        strwritedata = "S N WARE    [N WARE]       /* Reference list"
        PrintLine(1, strwritedata)
        strwritedata = "S N UHR     [N UHR]        /*"
        PrintLine(1, strwritedata)
        strwritedata = "S N PLJA    [N PLJA]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S N PLJE    [N PLJE]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S N EDVS    [N EDVS]       /* HDLC Statistics"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S H MPST    [H MPST]       /* Menu Adaptation"
        PrintLine(1, strwritedata)
        strwritedata = "S H KNST    [H KNST]       /* Customer data was KUST"
        PrintLine(1, strwritedata)
        strwritedata = "S H KNUD    [H KNUD]       /* Customer Points Table"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S H HKST    [H HKST]       /* Data of Origin"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S H AKST    [H AKST]       /* Special offer data Happy Hour"
        PrintLine(1, strwritedata)
        strwritedata = "S H DVST    [H DVST]       /* FTP user data"
        PrintLine(1, strwritedata)
        strwritedata = "S H ESST    [H ESST]       /* Label format to PLU allocation"
        PrintLine(1, strwritedata)
        strwritedata = "S H MDST    [H MDST]       /* Media allocation to PLU"
        PrintLine(1, strwritedata)
        strwritedata = "S H STST    [H STST]       /* Static Text"
        PrintLine(1, strwritedata)
        strwritedata = "S H LZST    [H LZST]       /* Report Clearing Counter"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S H ABST    [H ABST]       /* Department Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H ATST    [H ATST]       /* General Texts"
        PrintLine(1, strwritedata)
        ' Some names in this table, such as AWST, KATA, LOGB and PLSJ, are not in Main's accepted
        ' list, so no SWC_ANW.anw line is ever produced for them. The table lists them anyway.
        strwritedata = "S H AWST    [H AWST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H BEST    [H BEST]       /* Vendor Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H BIST    [H BIST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H COST    [H COST]       /* Code Structures"
        PrintLine(1, strwritedata)
        strwritedata = "S H DEVT    [H DEVT]       /* Device Passport"
        PrintLine(1, strwritedata)
        strwritedata = "S H EAST    [H EAST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H ETST    [H ETST]       /* Label Format file"
        PrintLine(1, strwritedata)
        strwritedata = "S H FEST    [H FEST]       /* Frequency Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H FOST    [H FOST]       /* Label Format file"
        PrintLine(1, strwritedata)
        strwritedata = "S H FTST    [H FTST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H FWST    [H FWST]       /* Foreign Currency"
        PrintLine(1, strwritedata)
        strwritedata = "S H FUCO    [H FUCO]       /* Hotshot Keys SW"
        PrintLine(1, strwritedata)
        strwritedata = "S H FUCN    [H FUCN]       /* Hotshot Keys SW version 7+ / SC"
        PrintLine(1, strwritedata)
        strwritedata = "S H FUGL    [H FUGL]       /* Global Keyboard Keys"
        PrintLine(1, strwritedata)
        strwritedata = "S H HAST    [H HAST]       /* Main Department Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H HWST    [H HWST]       /* Main Product Group Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H KASF    [H KASF]       /* PLU Data - Scanning Graduated"
        PrintLine(1, strwritedata)
        strwritedata = "S H KAST    [H KAST]       /* PLU Data - Scanning Normal"
        PrintLine(1, strwritedata)
        strwritedata = "S H KATA    [H KATA]       /* Keyboard Layouts"
        PrintLine(1, strwritedata)
        strwritedata = "S H KFGL    [H KFGL]       /* Database Configuration"
        PrintLine(1, strwritedata)
        strwritedata = "S H KFLO    [H KFLO]       /* Configuration"
        PrintLine(1, strwritedata)
        strwritedata = "S H INBE    [H INBE]       /* Database Configuration Fast"
        PrintLine(1, strwritedata)
        strwritedata = "S H KONF    [H KONF]       /* Configuration Fast"
        PrintLine(1, strwritedata)
        strwritedata = "S H KFGB    [H KFGB]       /* Database Configuration Bin file"
        PrintLine(1, strwritedata)
        strwritedata = "S H KFLB    [H KFLB]       /* Configuration Bin File"
        PrintLine(1, strwritedata)
        strwritedata = "S H KFST    [H KFST]       /* Head / Bottom Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S H KFTF    [H KFTF]       /* Keyboard 5,3,1,2"
        PrintLine(1, strwritedata)
        strwritedata = "S H KUST    [H KUST]       /* Customer Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H LAST    [H LAST]       /* Scroll Messages"
        PrintLine(1, strwritedata)
        strwritedata = "S H LOGB    [H LOGB]       /* Service Log"
        PrintLine(1, strwritedata)
        strwritedata = "S H LOST    [H LOST]       /* Logos"
        PrintLine(1, strwritedata)
        strwritedata = "S H LWST    [H LWST]       /* Domestic Currency"
        PrintLine(1, strwritedata)
        strwritedata = "S H MAST    [H MAST]       /* Function Keys"
        PrintLine(1, strwritedata)
        strwritedata = "S H MWST    [H MWST]       /* VAT"
        PrintLine(1, strwritedata)
        strwritedata = "S H NFST    [H NFST]       /* Nutrient Templates"
        PrintLine(1, strwritedata)
        strwritedata = "S H NTST    [H NTST]       /* Nutrient Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S H PLSJ    [H PLSJ]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H PLSN    [H PLSN]       /* Nutrient Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H PLSF    [H PLSF]       /* PLU - Graduated"
        PrintLine(1, strwritedata)
        strwritedata = "S H PLSO    [H PLSO]       /* PLU - Assortments"
        PrintLine(1, strwritedata)
        strwritedata = "S H PLST    [H PLST]       /* PLU - Normal"
        PrintLine(1, strwritedata)
        strwritedata = "S H REST    [H REST]       /* Label Format file"
        PrintLine(1, strwritedata)
        strwritedata = "S H SBST    [H SBST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H SCST    [H SCST]       /* Scancode Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H TARA    [H TARA]       /* Tares"
        PrintLine(1, strwritedata)
        strwritedata = "S H TREU    [H TREU]       /* Fidelity Points"
        PrintLine(1, strwritedata)
        strwritedata = "S H TRST    [H TRST]       /* Special Price Time Periods"
        PrintLine(1, strwritedata)
        strwritedata = "S H VAST    [H VAST]       /* Reports Menu for SC"
        PrintLine(1, strwritedata)
        strwritedata = "S H WGST    [H WGST]       /* Product Groups"
        PrintLine(1, strwritedata)
        strwritedata = "S H ZAHL    [H ZAHL]       /* Disbursement types"
        PrintLine(1, strwritedata)
        strwritedata = "S H ZAST    [H ZAST]       /* Markup / Deduction Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H ZEST    [H ZEST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H FUCU    [H FUCU]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H LDVT    [H LDVT]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H FUGU    [H FUGU]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H HSST    [H HSST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H MASU    [H MASU]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H OBST    [H OBST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H RPTT    [H RPTT]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H UDCT    [H UDCT]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H VPST    [H VPST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H VZST    [H VZST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S H VWST    [H VWST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "/* "
        PrintLine(1, strwritedata)
        strwritedata = "/* ##### Database Configuration"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        ' Rows in this section pair a name ending in 'O', such as KFGLO, with the bracketed
        ' four-letter code. The send lines in Create_SwcANW use these same 'O' names, as in "S
        ' KFGLO/WAA(**)".
        strwritedata = "S S KFGLO   [S KFGL]       /* Database Configuration"
        PrintLine(1, strwritedata)
        strwritedata = "S S INBEO   [S INBE]       /* Database Configuration Fast"
        PrintLine(1, strwritedata)
        strwritedata = "S S KFGBO   [S KFGB]       /* Database Configuration Bin file"
        PrintLine(1, strwritedata)
        strwritedata = "/*    "
        PrintLine(1, strwritedata)
        strwritedata = "/* ##### CONFIGURATION"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S DEVTO   [S DEVT]       /* Device Passport"
        PrintLine(1, strwritedata)
        strwritedata = "S S KATAO   [S KATA]       /* Global Keyboard Funstion"
        PrintLine(1, strwritedata)
        strwritedata = "S S KFLOO   [S KFLO]       /* Configuration"
        PrintLine(1, strwritedata)
        strwritedata = "S S KFTFO   [S KFTF]       /* Keyboard 5,3,1,2"
        PrintLine(1, strwritedata)
        strwritedata = "S S KONFO   [S KONF]       /* Configuration Fast"
        PrintLine(1, strwritedata)
        strwritedata = "S S KFLBO   [S KFLB]       /* Configuration Bin file"
        PrintLine(1, strwritedata)
        strwritedata = "/*   "
        PrintLine(1, strwritedata)
        strwritedata = "/* ##### SEND MASTER DATA"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S MPSTO   [S MPST]       /* Menu Adaptation"
        PrintLine(1, strwritedata)
        strwritedata = "S S KNSTO   [S KNST]       /* Customer data was KUST"
        PrintLine(1, strwritedata)
        strwritedata = "S S KNUDO   [S KNUD]       /* Customer Points Table"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S HKSTO   [S HKST]       /* Data of Origin"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S AKSTO   [S AKST]       /* Special offer data Happy Hour"
        PrintLine(1, strwritedata)
        strwritedata = "S S DVSTO   [S DVST]       /* FTP user data"
        PrintLine(1, strwritedata)
        strwritedata = "S S ESSTO   [S ESST]       /* Label format to PLU allocation"
        PrintLine(1, strwritedata)
        strwritedata = "S S LZSTO   [S LZST]       /* Report Clearing Counter"
        PrintLine(1, strwritedata)
        strwritedata = "S S MDSTO   [S MDST]       /* Media allocation to PLU"
        PrintLine(1, strwritedata)
        strwritedata = "S S STSTO   [S STST]       /* Static Text"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S ABSTO   [S ABST]       /* Department Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S ATSTO   [S ATST]       /* General Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S S AWSTO   [S AWST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S BESTO   [S BEST]       /* Vendor Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S BISTO   [S BIST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S COSTO   [S COST]       /* Code Structures"
        PrintLine(1, strwritedata)
        strwritedata = "S S EASTO   [S EAST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S ETSTO   [S ETST]       /* Label Format Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S FESTO   [S FEST]       /* Frequency Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S FOSTO   [S FOST]       /* Label Format Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S FTSTO   [S FTST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S FUCOO   [S FUCO]       /* Hotshot Keys SW "
        PrintLine(1, strwritedata)
        strwritedata = "S S FUCNO   [S FUCN]       /* Hotshot Keys SW version 7+ / SC"
        PrintLine(1, strwritedata)
        strwritedata = "S S FUGLO   [S FUGL]       /* Global Keyboard keys"
        PrintLine(1, strwritedata)
        strwritedata = "S S FWSTO   [S FWST]       /* Foreign Currency"
        PrintLine(1, strwritedata)
        strwritedata = "S S HASTO   [S HAST]       /* Main Department Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S HWSTO   [S HWST]       /* Main Product Group Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S KASFO   [S KASF]       /* PLU Data - Scanning"
        PrintLine(1, strwritedata)
        strwritedata = "S S KASTO   [S KAST]       /* PLU Data - Scanning Graduated"
        PrintLine(1, strwritedata)
        strwritedata = "S S KFSTO   [S KFST]       /* Head Bottom Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S S KUSTO   [S KUST]       /* Customer Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S LASTO   [S LAST]       /* Scroll Messages"
        PrintLine(1, strwritedata)
        strwritedata = "S S LOSTO   [S LOST]       /* Logos"
        PrintLine(1, strwritedata)
        strwritedata = "S S LWSTO   [S LWST]       /* Domestic Currency"
        PrintLine(1, strwritedata)
        strwritedata = "S S MASTO   [S MAST]       /* Function Keys"
        PrintLine(1, strwritedata)
        strwritedata = "S S MWSTO   [S MWST]       /* VAT Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S NFSTO   [S NFST]       /* Nutrient Template"
        PrintLine(1, strwritedata)
        strwritedata = "S S NTSTO   [S NTST]       /* Nutrient Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSJO   [S PLSJ]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSNO   [S PLSN]       /* Nutrient Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSOO   [S PLSO]       /* PLU Data - Assortments"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSTO   [S PLST]       /* PLU Data - Normal"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSFO   [S PLSF]       /* PLU Data - Graduated"
        PrintLine(1, strwritedata)
        strwritedata = "S S RESTO   [S REST]       /* Label Format Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S SBSTO   [S SBST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S SCSTO   [S SCST]       /* Scancode Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S TARAO   [S TARA]       /* Tares"
        PrintLine(1, strwritedata)
        strwritedata = "S S TREUO   [S TREU]       /* Fidelity points"
        PrintLine(1, strwritedata)
        strwritedata = "S S TRSTO   [S TRST]       /* Special Price Time Periods"
        PrintLine(1, strwritedata)
        strwritedata = "S S VASTO   [S VAST]       /* Reports Menu SC"
        PrintLine(1, strwritedata)
        strwritedata = "S S WGSTO   [S WGST]       /* Product Groups"
        PrintLine(1, strwritedata)
        strwritedata = "S S ZAHLO   [S ZAHL]       /* Disbursement Types"
        PrintLine(1, strwritedata)
        strwritedata = "S S ZASTO   [S ZAST]       /* Markup / Deduction Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S ZESTO   [S ZEST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S FUCUO   [S FUCU]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S LDVTO   [S LDVT]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S FUGUO   [S FUGU]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S HSSTO   [S HSST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S MASUO   [S MASU]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S OBSTO   [S OBST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S RPTTO   [S RPTT]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S UDCTO   [S UDCT]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S VPSTO   [S VPST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S VZSTO   [S VZST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S VWSTO   [S VWST]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/* ##### SEND MASTER DATA (Deleted)"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        ' This section repeats the names with a '2' before the trailing 'O', such as MPST2O. No
        ' code accepted by Main produces a send line with one of these '2' names.
        strwritedata = "S S MPST2O   [S MPST2]       /* Menu Adaptation"
        PrintLine(1, strwritedata)
        strwritedata = "S S KNST2O   [S KNST2]       /* Customer data was KUST"
        PrintLine(1, strwritedata)
        strwritedata = "S S KNUD2O   [S KNUD2]       /* Customer Points Table"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S HKST2O   [S HKST2]       /* Data of Origin"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S AKST2O   [S AKST2]       /* Special offer data Happy Hour"
        PrintLine(1, strwritedata)
        strwritedata = "S S DVST2O   [S DVST2]       /* FTP user data"
        PrintLine(1, strwritedata)
        strwritedata = "S S ESST2O   [S ESST2]       /* Label format to PLU allocation"
        PrintLine(1, strwritedata)
        strwritedata = "S S LZST2O   [S LZST2]       /* Report Clearing Counter"
        PrintLine(1, strwritedata)
        strwritedata = "S S MDST2O   [S MDST2]       /* Media allocation to PLU"
        PrintLine(1, strwritedata)
        strwritedata = "S S STST2O   [S STST2]       /* Static Text"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "S S ABST2O   [S ABST2]       /* Department Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S ATST2O   [S ATST2]       /* General Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S S AWST2O   [S AWST2]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S BEST2O   [S BEST2]       /* Vendor Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S BIST2O   [S BIST2]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S COST2O   [S COST2]       /* Code Structures"
        PrintLine(1, strwritedata)
        strwritedata = "S S EAST2O   [S EAST2]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S ETST2O   [S ETST2]       /* Label Format Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S FEST2O   [S FEST2]       /* Frequency Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S FOST2O   [S FOST2]       /* Label Format Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S FTST2O   [S FTST2]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S FUCO2O   [S FUCO2]       /* Hotshot Keys SW "
        PrintLine(1, strwritedata)
        strwritedata = "S S FUCN2O   [S FUCN2]       /* Hotshot Keys SW version 7+ / SC"
        PrintLine(1, strwritedata)
        strwritedata = "S S FUGL2O   [S FUGL2]       /* Global Keyboard keys"
        PrintLine(1, strwritedata)
        strwritedata = "S S FWST2O   [S FWST2]       /* Foreign Currency"
        PrintLine(1, strwritedata)
        strwritedata = "S S HAST2O   [S HAST2]       /* Main Department Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S HWST2O   [S HWST2]       /* Main Product Group Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S KASF2O   [S KASF2]       /* PLU Data - Scanning"
        PrintLine(1, strwritedata)
        strwritedata = "S S KAST2O   [S KAST2]       /* PLU Data - Scanning Graduated"
        PrintLine(1, strwritedata)
        strwritedata = "S S KFST2O   [S KFST2]       /* Head Bottom Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S S KUST2O   [S KUST2]       /* Customer Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S LAST2O   [S LAST2]       /* Scroll Messages"
        PrintLine(1, strwritedata)
        strwritedata = "S S LOST2O   [S LOST2]       /* Logos"
        PrintLine(1, strwritedata)
        strwritedata = "S S LWST2O   [S LWST2]       /* Domestic Currency"
        PrintLine(1, strwritedata)
        strwritedata = "S S MAST2O   [S MAST2]       /* Function Keys"
        PrintLine(1, strwritedata)
        strwritedata = "S S MWST2O   [S MWST2]       /* VAT Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S NFST2O   [S NFST2]       /* Nutrient Template"
        PrintLine(1, strwritedata)
        strwritedata = "S S NTST2O   [S NTST2]       /* Nutrient Texts"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSJ2O   [S PLSJ2]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSN2O   [S PLSN2]       /* Nutrient Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSO2O   [S PLSO2]       /* PLU Data - Assortments"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLST2O   [S PLST2]       /* PLU Data - Normal"
        PrintLine(1, strwritedata)
        strwritedata = "S S PLSF2O   [S PLSF2]       /* PLU Data - Graduated"
        PrintLine(1, strwritedata)
        strwritedata = "S S REST2O   [S REST2]       /* Label Format Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S SBST2O   [S SBST2]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "S S SCST2O   [S SCST2]       /* Scancode Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S TARA2O   [S TARA2]       /* Tares"
        PrintLine(1, strwritedata)
        strwritedata = "S S TREU2O   [S TREU2]       /* Fidelity points"
        PrintLine(1, strwritedata)
        strwritedata = "S S TRST2O   [S TRST2]       /* Special Price Time Periods"
        PrintLine(1, strwritedata)
        strwritedata = "S S VAST2O   [S VAST2]       /* Reports Menu SC"
        PrintLine(1, strwritedata)
        strwritedata = "S S WGST2O   [S WGST2]       /* Product Groups"
        PrintLine(1, strwritedata)
        strwritedata = "S S ZAHL2O   [S ZAHL2]       /* Disbursement Types"
        PrintLine(1, strwritedata)
        strwritedata = "S S ZAST2O   [S ZAST2]       /* Markup / Deduction Data"
        PrintLine(1, strwritedata)
        strwritedata = "S S ZEST2O   [S ZEST2]       /*"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/* ##### Reports"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        ' Each report code here has a retrieve line with /PARA in Create_SwcANW, and those lines
        ' are written only for R commands.
        strwritedata = "S H ABUM    [H ABUM]       /* Department Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H BEUM    [H BEUM]       /* Operator Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H EAUM    [H EAUM]       /* POS PLU Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H FBUM    [H FBUM]       /* Frequency Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H GTOT    [H GTOT]       /* Grand Total Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H HAUM    [H HAUM]       /* Main Department Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H HKUM    [H HKUM]       /* Data of Origin Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H HWUM    [H HWUM]       /* Main Product Group Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H KAUM    [H KAUM]       /* Cashier Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H KNUM    [H KNUM]       /* Customer Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H KSUM    [H KSUM]       /* POS Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H MWUM    [H MWUM]       /* VAT Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H PLUM    [H PLUM]       /* PLU Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H TPUM    [H TPUM]       /* Fidelity Point Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H WGUM    [H WGUM]       /* Product Group Report"
        PrintLine(1, strwritedata)
        strwritedata = "S H ZAUM    [H ZAUM]       /* Markup/Discount Report"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/* ##### Ticket Data and Time Recording"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        ' These two rows put a tab between the bracket and the trailing text, where the other rows
        ' use spaces only.
        strwritedata = "S H BOKA    [H BOKA]" & vbTab & "      /* Ticket Data"
        PrintLine(1, strwritedata)
        strwritedata = "S H ZEST    [H ZEST]" & vbTab & "      /* Time Recording"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)

        ' Closing flushes the table and frees file number 1 before SWC_BAT runs.
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Writes SWC_ANW.anw, whose name without the ".anw" extension is the argument given to
    ''' SWC_BAT. The file holds a comment header, one interface definition line built from
    ''' interfacesettings, then one line per requested code. It relies on Main's checks: the command
    ''' letters and the "int_"/"dat_" prefix are tested again only to pick a branch, and an
    ''' unmatched case writes no interface line.
    ''' </summary>
    Private Sub Create_SwcANW()
        ' Append mode is fine here only because Delete_SystemFiles has already removed any earlier
        ' SWC_ANW.anw.
        FileOpen(1, CurDir() & "\SWC_ANW.anw", OpenMode.Append, OpenAccess.ReadWrite, OpenShare.Shared)

        Dim strwritedata As String

        strwritedata = "/*   *** SWC_ANW.anw ***"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/*   ESCOM     version " & My.Application.Info.Version.ToString()
        PrintLine(1, strwritedata)
        strwritedata = "/*   Developed by: Jordan P. Reyes"
        PrintLine(1, strwritedata)
        strwritedata = "/*   IXNENOR South East Asia Pte. Ltd."
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)
        strwritedata = "/*"
        PrintLine(1, strwritedata)

        ' The serial line is "D 2,S," followed by port and rate separated by a comma, then a fixed
        ' tail. The Ethernet line is "D 1,S,0,0,0,0,N,0," followed by the host text, then a
        ' different fixed tail.
        If Mid(transmissioncommand, 2, 1) = "S" Then
            If Mid(interfacesettings, 1, 4) = "int_" Then
                ' For "int_COM1:9600": removing "COM" gives "int_1:9600", the ':' becomes ',' to
                ' give "int_1,9600", and removing "int_" leaves "1,9600". The line written is "D
                ' 2,S,1,9600,8,1,N,0,,O,N,UHR,24,C,2,1,0,0,0,0,1,5,0,0,0,0". Replace acts on every
                ' occurrence, so any other "COM" or ':' in the text is rewritten too.
                interfacesettings = interfacesettings.Replace("COM", "")
                interfacesettings = interfacesettings.Replace(":", ",")
                interfacesettings = interfacesettings.Replace("int_", "")
                ' The rewritten port and rate go between "D 2,S," and the fixed tail, which is the
                ' same for every serial run.
                strwritedata = "D 2,S," & interfacesettings & ",8,1,N,0,,O,N,UHR,24,C,2,1,0,0,0,0,1,5,0,0,0,0"
                PrintLine(1, strwritedata)       ' Definition of Interfaces
            ElseIf Mid(interfacesettings, 1, 4) = "dat_" Then
                Dim strprocdata As String = Nothing
                ' The interface file is read a second time. Main has already confirmed that it
                ' exists and that its first line carries the markers, so the same name must still
                ' give the same first line.
                Dim objReader As New IO.StreamReader(CurDir() & "\" & Mid(interfacesettings, 5, Len(interfacesettings)))
                strprocdata = objReader.ReadLine()
                objReader.Close()
                ' This line has no "int_" prefix, so only "COM" and ':' are rewritten: a first
                ' line "COM2:19200" becomes "2,19200".
                strprocdata = strprocdata.Replace("COM", "")
                strprocdata = strprocdata.Replace(":", ",")
                strwritedata = "D 2,S," & strprocdata & ",8,1,N,0,,O,N,UHR,24,C,2,1,0,0,0,0,1,5,0,0,0,0"
                PrintLine(1, strwritedata)       ' Definition of Interfaces
            End If
        ElseIf Mid(transmissioncommand, 2, 1) = "E" Then
            If Mid(interfacesettings, 1, 4) = "int_" Then
                ' Only the prefix is removed. "int_a.b" yields "D
                ' 1,S,0,0,0,0,N,0,a.b,O,N,UHR,25,C,3,3,0,0,0,0,0,0,0,401,0,0".
                interfacesettings = interfacesettings.Replace("int_", "")
                strwritedata = "D 1,S,0,0,0,0,N,0," & interfacesettings & ",O,N,UHR,25,C,3,3,0,0,0,0,0,0,0,401,0,0"
                PrintLine(1, strwritedata)       ' Definition of Interfaces
            ElseIf Mid(interfacesettings, 1, 4) = "dat_" Then
                Dim strprocdata As String = Nothing
                Dim objReader As New IO.StreamReader(CurDir() & "\" & Mid(interfacesettings, 5, Len(interfacesettings)))
                strprocdata = objReader.ReadLine()
                objReader.Close()
                ' The file's first line is inserted exactly as read, with none of the rewriting
                ' done in the serial branch.
                strwritedata = "D 1,S,0,0,0,0,N,0," & strprocdata & ",O,N,UHR,25,C,3,3,0,0,0,0,0,0,0,401,0,0"
                PrintLine(1, strwritedata)       ' Definition of Interfaces
            End If
        End If

        ' The first command letter picks the line form: 'S' writes "S <name>O" lines, 'R' writes
        ' "H <name>" lines. Each code is found with Contains on the whole list, so lines follow
        ' the fixed order of these blocks, not the command-line order. "/PLST:KFLO" therefore
        ' sends KFLO before PLST.
        If Mid(transmissioncommand, 1, 1) = "S" Then
            'Send Command
            If sxdata.Contains("KFGL") Then
                ' The seven configuration codes and FUCO use the "/WAA(**)" form, with ".W**"
                ' after the file name. With sxlocation " < .\data\" this writes "S KFGLO/WAA(**) <
                ' .\data\KFGL.W**".
                strwritedata = "S KFGLO/WAA(**)" & sxlocation & "KFGL.W**"
                PrintLine(1, strwritedata)        ' Send KFGLO
            End If
            If sxdata.Contains("INBE") Then
                strwritedata = "S INBEO/WAA(**)" & sxlocation & "INBE.W**"
                PrintLine(1, strwritedata)        ' Send INBEO
            End If
            If sxdata.Contains("KFGB") Then
                strwritedata = "S KFGBO/WAA(**)" & sxlocation & "KFGB.W**"
                PrintLine(1, strwritedata)        ' Send KFGBO
            End If
            If sxdata.Contains("KFLO") Then
                strwritedata = "S KFLOO/WAA(**)" & sxlocation & "KFLO.W**"
                PrintLine(1, strwritedata)        ' Send KFLOO
            End If
            If sxdata.Contains("KFTF") Then
                strwritedata = "S KFTFO/WAA(**)" & sxlocation & "KFTF.W**"
                PrintLine(1, strwritedata)        ' Send KFTFO
            End If
            If sxdata.Contains("KONF") Then
                strwritedata = "S KONFO/WAA(**)" & sxlocation & "KONF.W**"
                PrintLine(1, strwritedata)        ' Send KONFO
            End If
            If sxdata.Contains("KFLB") Then
                strwritedata = "S KFLBO/WAA(**)" & sxlocation & "KFLB.W**"
                PrintLine(1, strwritedata)        ' Send KFLBO
            End If
            If sxdata.Contains("MPST") Then
                ' Other data codes use the plain form: the name with 'O', the direction text, then
                ' the code as file name. Without a folder this gives "S MPSTO < MPST".
                strwritedata = "S MPSTO" & sxlocation & "MPST"
                PrintLine(1, strwritedata)        ' Send MPSTO
            End If
            If sxdata.Contains("KNST") Then
                strwritedata = "S KNSTO" & sxlocation & "KNST"
                PrintLine(1, strwritedata)        ' Send KNSTO
            End If
            If sxdata.Contains("KNUD") Then
                strwritedata = "S KNUDO" & sxlocation & "KNUD"
                PrintLine(1, strwritedata)        ' Send KNUDO
            End If
            If sxdata.Contains("HKST") Then
                strwritedata = "S HKSTO" & sxlocation & "HKST"
                PrintLine(1, strwritedata)        ' Send HKSTO
            End If
            If sxdata.Contains("AKST") Then
                strwritedata = "S AKSTO" & sxlocation & "AKST"
                PrintLine(1, strwritedata)        ' Send AKSTO
            End If
            If sxdata.Contains("DVST") Then
                strwritedata = "S DVSTO" & sxlocation & "DVST"
                PrintLine(1, strwritedata)        ' Send DVSTO
            End If
            If sxdata.Contains("ESST") Then
                strwritedata = "S ESSTO" & sxlocation & "ESST"
                PrintLine(1, strwritedata)        ' Send ESSTO
            End If
            If sxdata.Contains("LZST") Then
                strwritedata = "S LZSTO" & sxlocation & "LZST"
                PrintLine(1, strwritedata)        ' Send LZSTO
            End If
            If sxdata.Contains("MDST") Then
                strwritedata = "S MDSTO" & sxlocation & "MDST"
                PrintLine(1, strwritedata)        ' Send MDSTO
            End If
            If sxdata.Contains("STST") Then
                strwritedata = "S STSTO" & sxlocation & "STST"
                PrintLine(1, strwritedata)        ' Send STSTO
            End If
            If sxdata.Contains("ABST") Then
                strwritedata = "S ABSTO" & sxlocation & "ABST"
                PrintLine(1, strwritedata)        ' Send ABSTO
            End If
            If sxdata.Contains("ATST") Then
                strwritedata = "S ATSTO" & sxlocation & "ATST"
                PrintLine(1, strwritedata)        ' Send ATSTO
            End If
            If sxdata.Contains("BEST") Then
                strwritedata = "S BESTO" & sxlocation & "BEST"
                PrintLine(1, strwritedata)        ' Send BESTO
            End If
            If sxdata.Contains("COST") Then
                strwritedata = "S COSTO" & sxlocation & "COST"
                PrintLine(1, strwritedata)        ' Send COSTO
            End If
            If sxdata.Contains("EAST") Then
                strwritedata = "S EASTO" & sxlocation & "EAST"
                PrintLine(1, strwritedata)        ' Send EASTO
            End If
            If sxdata.Contains("ETST") Then
                strwritedata = "S ETSTO" & sxlocation & "ETST"
                PrintLine(1, strwritedata)        ' Send ETSTO
            End If
            If sxdata.Contains("FEST") Then
                strwritedata = "S FESTO" & sxlocation & "FEST"
                PrintLine(1, strwritedata)        ' Send FESTO
            End If
            If sxdata.Contains("FOST") Then
                strwritedata = "S FOSTO" & sxlocation & "FOST"
                PrintLine(1, strwritedata)        ' Send FOSTO
            End If
            If sxdata.Contains("FUCO") Then
                ' FUCO sits among the plain codes but still uses the "/WAA(**)" form, in both the
                ' send and the retrieve branch.
                strwritedata = "S FUCOO/WAA(**)" & sxlocation & "FUCO.W**"
                PrintLine(1, strwritedata)        ' Send FUCOO
            End If
            If sxdata.Contains("FUCU") Then
                strwritedata = "S FUCUO" & sxlocation & "FUCU"
                PrintLine(1, strwritedata)        ' Send FUCUO
            End If
            If sxdata.Contains("FUCN") Then
                strwritedata = "S FUCNO" & sxlocation & "FUCN"
                PrintLine(1, strwritedata)        ' Send FUCNO
            End If
            If sxdata.Contains("FUGL") Then
                strwritedata = "S FUGLO" & sxlocation & "FUGL"
                PrintLine(1, strwritedata)        ' Send FUGLO
            End If
            If sxdata.Contains("FWST") Then
                strwritedata = "S FWSTO" & sxlocation & "FWST"
                PrintLine(1, strwritedata)        ' Send FWSTO
            End If
            If sxdata.Contains("FTST") Then
                strwritedata = "S FTSTO" & sxlocation & "FTST"
                PrintLine(1, strwritedata)        ' Send FTSTO
            End If
            If sxdata.Contains("HAST") Then
                strwritedata = "S HASTO" & sxlocation & "HAST"
                PrintLine(1, strwritedata)        ' Send HASTO
            End If
            If sxdata.Contains("HWST") Then
                strwritedata = "S HWSTO" & sxlocation & "HWST"
                PrintLine(1, strwritedata)        ' Send HWSTO
            End If
            If sxdata.Contains("KASF") Then
                strwritedata = "S KASFO" & sxlocation & "KASF"
                PrintLine(1, strwritedata)        ' Send KASFO
            End If
            If sxdata.Contains("KAST") Then
                strwritedata = "S KASTO" & sxlocation & "KAST"
                PrintLine(1, strwritedata)        ' Send KASTO
            End If
            If sxdata.Contains("KFST") Then
                strwritedata = "S KFSTO" & sxlocation & "KFST"
                PrintLine(1, strwritedata)        ' Send KFSTO
            End If
            If sxdata.Contains("KUST") Then
                strwritedata = "S KUSTO" & sxlocation & "KUST"
                PrintLine(1, strwritedata)        ' Send KUSTO
            End If
            If sxdata.Contains("LAST") Then
                strwritedata = "S LASTO" & sxlocation & "LAST"
                PrintLine(1, strwritedata)        ' Send LASTO
            End If
            If sxdata.Contains("LOST") Then
                strwritedata = "S LOSTO" & sxlocation & "LOST"
                PrintLine(1, strwritedata)        ' Send LOSTO
            End If
            If sxdata.Contains("LDVT") Then
                strwritedata = "S LDVTO" & sxlocation & "LDVT"
                PrintLine(1, strwritedata)        ' Send LDVTO
            End If
            If sxdata.Contains("LWST") Then
                strwritedata = "S LWSTO" & sxlocation & "LWST"
                PrintLine(1, strwritedata)        ' Send LWSTO
            End If
            If sxdata.Contains("MAST") Then
                strwritedata = "S MASTO" & sxlocation & "MAST"
                PrintLine(1, strwritedata)        ' Send MASTO
            End If
            If sxdata.Contains("MWST") Then
                strwritedata = "S MWSTO" & sxlocation & "MWST"
                PrintLine(1, strwritedata)        ' Send MWSTO
            End If
            If sxdata.Contains("NFST") Then
                strwritedata = "S NFSTO" & sxlocation & "NFST"
                PrintLine(1, strwritedata)        ' Send NFSTO
            End If
            If sxdata.Contains("NTST") Then
                strwritedata = "S NTSTO" & sxlocation & "NTST"
                PrintLine(1, strwritedata)        ' Send NTSTO
            End If
            ' PLSN, PLST, PLSO and PLSF each have their own block, and each line is written only
            ' when those exact four letters appear in the list.
            If sxdata.Contains("PLSN") Then
                strwritedata = "S PLSNO" & sxlocation & "PLSN"
                PrintLine(1, strwritedata)        ' Send PLSNO
            End If
            If sxdata.Contains("PLST") Then
                strwritedata = "S PLSTO" & sxlocation & "PLST"
                PrintLine(1, strwritedata)        ' Send PLSTO
            End If
            If sxdata.Contains("PLSO") Then
                strwritedata = "S PLSOO" & sxlocation & "PLSO"
                PrintLine(1, strwritedata)        ' Send PLSOO
            End If
            If sxdata.Contains("PLSF") Then
                strwritedata = "S PLSFO" & sxlocation & "PLSF"
                PrintLine(1, strwritedata)        ' Send PLSFO
            End If
            If sxdata.Contains("REST") Then
                strwritedata = "S RESTO" & sxlocation & "REST"
                PrintLine(1, strwritedata)        ' Send RESTO
            End If
            If sxdata.Contains("SCST") Then
                strwritedata = "S SCSTO" & sxlocation & "SCST"
                PrintLine(1, strwritedata)        ' Send SCSTO
            End If
            If sxdata.Contains("TARA") Then
                strwritedata = "S TARAO" & sxlocation & "TARA"
                PrintLine(1, strwritedata)        ' Send TARAO
            End If
            If sxdata.Contains("TREU") Then
                strwritedata = "S TREUO" & sxlocation & "TREU"
                PrintLine(1, strwritedata)        ' Send TREUO
            End If
            If sxdata.Contains("TRST") Then
                strwritedata = "S TRSTO" & sxlocation & "TRST"
                PrintLine(1, strwritedata)        ' Send TRSTO
            End If
            If sxdata.Contains("VAST") Then
                strwritedata = "S VASTO" & sxlocation & "VAST"
                PrintLine(1, strwritedata)        ' Send VASTO
            End If
            If sxdata.Contains("WGST") Then
                strwritedata = "S WGSTO" & sxlocation & "WGST"
                PrintLine(1, strwritedata)        ' Send WGSTO
            End If
            If sxdata.Contains("ZAHL") Then
                strwritedata = "S ZAHLO" & sxlocation & "ZAHL"
                PrintLine(1, strwritedata)        ' Send ZAHLO
            End If
            If sxdata.Contains("ZAST") Then
                strwritedata = "S ZASTO" & sxlocation & "ZAST"
                PrintLine(1, strwritedata)        ' Send ZASTO
            End If
            If sxdata.Contains("BIST") Then
                strwritedata = "S BISTO" & sxlocation & "BIST"
                PrintLine(1, strwritedata)        ' Send BISTO
            End If
            If sxdata.Contains("DEVT") Then
                strwritedata = "S DEVTO" & sxlocation & "DEVT"
                PrintLine(1, strwritedata)        ' Send DEVTO
            End If
            If sxdata.Contains("FUGU") Then
                strwritedata = "S FUGUO" & sxlocation & "FUGU"
                PrintLine(1, strwritedata)        ' Send FUGUO
            End If
            If sxdata.Contains("HSST") Then
                strwritedata = "S HSSTO" & sxlocation & "HSST"
                PrintLine(1, strwritedata)        ' Send HSSTO
            End If
            If sxdata.Contains("MASU") Then
                strwritedata = "S MASUO" & sxlocation & "MASU"
                PrintLine(1, strwritedata)        ' Send MASUO
            End If
            If sxdata.Contains("OBST") Then
                strwritedata = "S OBSTO" & sxlocation & "OBST"
                PrintLine(1, strwritedata)        ' Send OBSTO
            End If
            If sxdata.Contains("RPTT") Then
                strwritedata = "S RPTTO" & sxlocation & "RPTT"
                PrintLine(1, strwritedata)        ' Send RPTTO
            End If
            If sxdata.Contains("SBST") Then
                strwritedata = "S SBSTO" & sxlocation & "SBST"
                PrintLine(1, strwritedata)        ' Send SBSTO
            End If
            If sxdata.Contains("UDCT") Then
                strwritedata = "S UDCTO" & sxlocation & "UDCT"
                PrintLine(1, strwritedata)        ' Send UDCTO
            End If
            If sxdata.Contains("VPST") Then
                strwritedata = "S VPSTO" & sxlocation & "VPST"
                PrintLine(1, strwritedata)        ' Send VPSTO
            End If
            If sxdata.Contains("VZST") Then
                strwritedata = "S VZSTO" & sxlocation & "VZST"
                PrintLine(1, strwritedata)        ' Send VZSTO
            End If
            ' Last send block. The report codes, BOKA, ZEST and WARE pass Main's checks but have
            ' no send block, so an S command adds no line for them.
            If sxdata.Contains("VWST") Then
                strwritedata = "S VWSTO" & sxlocation & "VWST"
                PrintLine(1, strwritedata)        ' Send VWSTO
            End If
        ElseIf Mid(transmissioncommand, 1, 1) = "R" Then
            'Retrieve Command
            If sxdata.Contains("KFGL") Then
                ' Retrieve lines start with "H" and use the bare code without the trailing 'O'.
                ' The direction text is " > ", so "/RS" with ".\data\" gives "H KFGL/WAA(**) >
                ' .\data\KFGL.W**".
                strwritedata = "H KFGL/WAA(**)" & sxlocation & "KFGL.W**"
                PrintLine(1, strwritedata)        ' Retrieve KFGL
            End If
            If sxdata.Contains("INBE") Then
                strwritedata = "H INBE/WAA(**)" & sxlocation & "INBE.W**"
                PrintLine(1, strwritedata)        ' Retrieve INBE
            End If
            If sxdata.Contains("KFGB") Then
                strwritedata = "H KFGB/WAA(**)" & sxlocation & "KFGB.W**"
                PrintLine(1, strwritedata)        ' Retrieve KFGB
            End If
            If sxdata.Contains("KFLO") Then
                strwritedata = "H KFLO/WAA(**)" & sxlocation & "KFLO.W**"
                PrintLine(1, strwritedata)        ' Retrieve KFLO
            End If
            If sxdata.Contains("KFTF") Then
                strwritedata = "H KFTF/WAA(**)" & sxlocation & "KFTF.W**"
                PrintLine(1, strwritedata)        ' Retrieve KFTF
            End If
            If sxdata.Contains("KONF") Then
                strwritedata = "H KONF/WAA(**)" & sxlocation & "KONF.W**"
                PrintLine(1, strwritedata)        ' Retrieve KONF
            End If
            If sxdata.Contains("KFLB") Then
                strwritedata = "H KFLB/WAA(**)" & sxlocation & "KFLB.W**"
                PrintLine(1, strwritedata)        ' Retrieve KFLB
            End If
            If sxdata.Contains("MPST") Then
                ' Plain retrieve form; without a folder this gives "H MPST > MPST".
                strwritedata = "H MPST" & sxlocation & "MPST"
                PrintLine(1, strwritedata)        ' Retrieve MPSTO
            End If
            If sxdata.Contains("KNST") Then
                strwritedata = "H KNST" & sxlocation & "KNST"
                PrintLine(1, strwritedata)        ' Retrieve KNSTO
            End If
            If sxdata.Contains("KNUD") Then
                strwritedata = "H KNUD" & sxlocation & "KNUD"
                PrintLine(1, strwritedata)        ' Retrieve KNUDO
            End If
            If sxdata.Contains("HKST") Then
                strwritedata = "H HKST" & sxlocation & "HKST"
                PrintLine(1, strwritedata)        ' Retrieve HKSTO
            End If
            If sxdata.Contains("AKST") Then
                strwritedata = "H AKST" & sxlocation & "AKST"
                PrintLine(1, strwritedata)        ' Retrieve AKSTO
            End If
            If sxdata.Contains("DVST") Then
                strwritedata = "H DVST" & sxlocation & "DVST"
                PrintLine(1, strwritedata)        ' Retrieve DVSTO
            End If
            If sxdata.Contains("ESST") Then
                strwritedata = "H ESST" & sxlocation & "ESST"
                PrintLine(1, strwritedata)        ' Retrieve ESSTO
            End If
            If sxdata.Contains("LZST") Then
                strwritedata = "H LZST" & sxlocation & "LZST"
                PrintLine(1, strwritedata)        ' Retrieve LZSTO
            End If
            If sxdata.Contains("MDST") Then
                strwritedata = "H MDST" & sxlocation & "MDST"
                PrintLine(1, strwritedata)        ' Retrieve MDSTO
            End If
            If sxdata.Contains("STST") Then
                strwritedata = "H STST" & sxlocation & "STST"
                PrintLine(1, strwritedata)        ' Retrieve STSTO
            End If
            If sxdata.Contains("ABST") Then
                strwritedata = "H ABST" & sxlocation & "ABST"
                PrintLine(1, strwritedata)        ' Retrieve ABSTO
            End If
            If sxdata.Contains("ATST") Then
                strwritedata = "H ATST" & sxlocation & "ATST"
                PrintLine(1, strwritedata)        ' Retrieve ATSTO
            End If
            If sxdata.Contains("BEST") Then
                strwritedata = "H BEST" & sxlocation & "BEST"
                PrintLine(1, strwritedata)        ' Retrieve BESTO
            End If
            If sxdata.Contains("COST") Then
                strwritedata = "H COST" & sxlocation & "COST"
                PrintLine(1, strwritedata)        ' Retrieve COSTO
            End If
            If sxdata.Contains("EAST") Then
                strwritedata = "H EAST" & sxlocation & "EAST"
                PrintLine(1, strwritedata)        ' Retrieve EASTO
            End If
            If sxdata.Contains("ETST") Then
                strwritedata = "H ETST" & sxlocation & "ETST"
                PrintLine(1, strwritedata)        ' Retrieve ETSTO
            End If
            If sxdata.Contains("FEST") Then
                strwritedata = "H FEST" & sxlocation & "FEST"
                PrintLine(1, strwritedata)        ' Retrieve FESTO
            End If
            If sxdata.Contains("FOST") Then
                strwritedata = "H FOST" & sxlocation & "FOST"
                PrintLine(1, strwritedata)        ' Retrieve FOSTO
            End If
            If sxdata.Contains("FUCO") Then
                strwritedata = "H FUCO/WAA(**)" & sxlocation & "FUCO.W**"
                PrintLine(1, strwritedata)        ' Retrieve FUCO
            End If
            If sxdata.Contains("FUCU") Then
                strwritedata = "H FUCU" & sxlocation & "FUCU"
                PrintLine(1, strwritedata)        ' Retrieve FUCUO
            End If
            If sxdata.Contains("FUCN") Then
                strwritedata = "H FUCN" & sxlocation & "FUCN"
                PrintLine(1, strwritedata)        ' Retrieve FUCNO
            End If
            If sxdata.Contains("FUGL") Then
                strwritedata = "H FUGL" & sxlocation & "FUGL"
                PrintLine(1, strwritedata)        ' Retrieve FUGLO
            End If
            If sxdata.Contains("FWST") Then
                strwritedata = "H FWST" & sxlocation & "FWST"
                PrintLine(1, strwritedata)        ' Retrieve FWSTO
            End If
            If sxdata.Contains("FTST") Then
                strwritedata = "H FTST" & sxlocation & "FTST"
                PrintLine(1, strwritedata)        ' Retrieve FTSTO
            End If
            If sxdata.Contains("HAST") Then
                strwritedata = "H HAST" & sxlocation & "HAST"
                PrintLine(1, strwritedata)        ' Retrieve HASTO
            End If
            If sxdata.Contains("HWST") Then
                strwritedata = "H HWST" & sxlocation & "HWST"
                PrintLine(1, strwritedata)        ' Retrieve HWSTO
            End If
            If sxdata.Contains("KASF") Then
                strwritedata = "H KASF" & sxlocation & "KASF"
                PrintLine(1, strwritedata)        ' Retrieve KASFO
            End If
            If sxdata.Contains("KAST") Then
                strwritedata = "H KAST" & sxlocation & "KAST"
                PrintLine(1, strwritedata)        ' Retrieve KASTO
            End If
            If sxdata.Contains("KFST") Then
                strwritedata = "H KFST" & sxlocation & "KFST"
                PrintLine(1, strwritedata)        ' Retrieve KFSTO
            End If
            If sxdata.Contains("KUST") Then
                strwritedata = "H KUST" & sxlocation & "KUST"
                PrintLine(1, strwritedata)        ' Retrieve KUSTO
            End If
            If sxdata.Contains("LAST") Then
                strwritedata = "H LAST" & sxlocation & "LAST"
                PrintLine(1, strwritedata)        ' Retrieve LASTO
            End If
            If sxdata.Contains("LOST") Then
                strwritedata = "H LOST" & sxlocation & "LOST"
                PrintLine(1, strwritedata)        ' Retrieve LOSTO
            End If
            If sxdata.Contains("LDVT") Then
                strwritedata = "H LDVT" & sxlocation & "LDVT"
                PrintLine(1, strwritedata)        ' Retrieve LDVTO
            End If
            If sxdata.Contains("LWST") Then
                strwritedata = "H LWST" & sxlocation & "LWST"
                PrintLine(1, strwritedata)        ' Retrieve LWSTO
            End If
            If sxdata.Contains("MAST") Then
                strwritedata = "H MAST" & sxlocation & "MAST"
                PrintLine(1, strwritedata)        ' Retrieve MASTO
            End If
            If sxdata.Contains("MWST") Then
                strwritedata = "H MWST" & sxlocation & "MWST"
                PrintLine(1, strwritedata)        ' Retrieve MWSTO
            End If
            If sxdata.Contains("NFST") Then
                strwritedata = "H NFST" & sxlocation & "NFST"
                PrintLine(1, strwritedata)        ' Retrieve NFSTO
            End If
            If sxdata.Contains("NTST") Then
                strwritedata = "H NTST" & sxlocation & "NTST"
                PrintLine(1, strwritedata)        ' Retrieve NTSTO
            End If
            If sxdata.Contains("PLSN") Then
                strwritedata = "H PLSN" & sxlocation & "PLSN"
                PrintLine(1, strwritedata)        ' Retrieve PLSNO
            End If
            If sxdata.Contains("PLST") Then
                strwritedata = "H PLST" & sxlocation & "PLST"
                PrintLine(1, strwritedata)        ' Retrieve PLSTO
            End If
            If sxdata.Contains("PLSO") Then
                strwritedata = "H PLSO" & sxlocation & "PLSO"
                PrintLine(1, strwritedata)        ' Retrieve PLSOO
            End If
            If sxdata.Contains("PLSF") Then
                strwritedata = "H PLSF" & sxlocation & "PLSF"
                PrintLine(1, strwritedata)        ' Retrieve PLSFO
            End If
            If sxdata.Contains("REST") Then
                strwritedata = "H REST" & sxlocation & "REST"
                PrintLine(1, strwritedata)        ' Retrieve RESTO
            End If
            If sxdata.Contains("SCST") Then
                strwritedata = "H SCST" & sxlocation & "SCST"
                PrintLine(1, strwritedata)        ' Retrieve SCSTO
            End If
            If sxdata.Contains("TARA") Then
                strwritedata = "H TARA" & sxlocation & "TARA"
                PrintLine(1, strwritedata)        ' Retrieve TARAO
            End If
            If sxdata.Contains("TREU") Then
                strwritedata = "H TREU" & sxlocation & "TREU"
                PrintLine(1, strwritedata)        ' Retrieve TREUO
            End If
            If sxdata.Contains("TRST") Then
                strwritedata = "H TRST" & sxlocation & "TRST"
                PrintLine(1, strwritedata)        ' Retrieve TRSTO
            End If
            If sxdata.Contains("VAST") Then
                strwritedata = "H VAST" & sxlocation & "VAST"
                PrintLine(1, strwritedata)        ' Retrieve VASTO
            End If
            If sxdata.Contains("WGST") Then
                strwritedata = "H WGST" & sxlocation & "WGST"
                PrintLine(1, strwritedata)        ' Retrieve WGSTO
            End If
            If sxdata.Contains("ZAHL") Then
                strwritedata = "H ZAHL" & sxlocation & "ZAHL"
                PrintLine(1, strwritedata)        ' Retrieve ZAHLO
            End If
            If sxdata.Contains("ZAST") Then
                strwritedata = "H ZAST" & sxlocation & "ZAST"
                PrintLine(1, strwritedata)        ' Retrieve ZASTO
            End If
            If sxdata.Contains("BIST") Then
                strwritedata = "H BIST" & sxlocation & "BIST"
                PrintLine(1, strwritedata)        ' Retrieve BISTO
            End If
            If sxdata.Contains("DEVT") Then
                strwritedata = "H DEVT" & sxlocation & "DEVT"
                PrintLine(1, strwritedata)        ' Retrieve DEVTO
            End If
            If sxdata.Contains("FUGU") Then
                strwritedata = "H FUGU" & sxlocation & "FUGU"
                PrintLine(1, strwritedata)        ' Retrieve FUGUO
            End If
            If sxdata.Contains("HSST") Then
                strwritedata = "H HSST" & sxlocation & "HSST"
                PrintLine(1, strwritedata)        ' Retrieve HSSTO
            End If
            If sxdata.Contains("MASU") Then
                strwritedata = "H MASU" & sxlocation & "MASU"
                PrintLine(1, strwritedata)        ' Retrieve MASUO
            End If
            If sxdata.Contains("OBST") Then
                strwritedata = "H OBST" & sxlocation & "OBST"
                PrintLine(1, strwritedata)        ' Retrieve OBSTO
            End If
            If sxdata.Contains("RPTT") Then
                strwritedata = "H RPTT" & sxlocation & "RPTT"
                PrintLine(1, strwritedata)        ' Retrieve RPTTO
            End If
            If sxdata.Contains("SBST") Then
                strwritedata = "H SBST" & sxlocation & "SBST"
                PrintLine(1, strwritedata)        ' Retrieve SBSTO
            End If
            If sxdata.Contains("UDCT") Then
                strwritedata = "H UDCT" & sxlocation & "UDCT"
                PrintLine(1, strwritedata)        ' Retrieve UDCTO
            End If
            If sxdata.Contains("VPST") Then
                strwritedata = "H VPST" & sxlocation & "VPST"
                PrintLine(1, strwritedata)        ' Retrieve VPSTO
            End If
            If sxdata.Contains("VZST") Then
                strwritedata = "H VZST" & sxlocation & "VZST"
                PrintLine(1, strwritedata)        ' Retrieve VZSTO
            End If
            If sxdata.Contains("VWST") Then
                strwritedata = "H VWST" & sxlocation & "VWST"
                PrintLine(1, strwritedata)        ' Retrieve VWSTO
            End If
            If sxdata.Contains("ABUM") Then
                ' Report codes, BOKA and ZEST add "/PARA=<code>_P" before the direction text, as
                ' in "H ABUM /PARA=ABUM_P > ABUM". These lines appear only in the retrieve branch.
                strwritedata = "H ABUM /PARA=ABUM_P" & sxlocation & "ABUM"
                PrintLine(1, strwritedata)        ' Retrieve ABUMO
            End If
            If sxdata.Contains("BEUM") Then
                strwritedata = "H BEUM /PARA=BEUM_P" & sxlocation & "BEUM"
                PrintLine(1, strwritedata)        ' Retrieve BEUMO
            End If
            If sxdata.Contains("EAUM") Then
                strwritedata = "H EAUM /PARA=EAUM_P" & sxlocation & "EAUM"
                PrintLine(1, strwritedata)        ' Retrieve EAUMO
            End If
            If sxdata.Contains("FBUM") Then
                strwritedata = "H FBUM /PARA=FBUM_P" & sxlocation & "FBUM"
                PrintLine(1, strwritedata)        ' Retrieve FBUMO
            End If
            If sxdata.Contains("GTOT") Then
                strwritedata = "H GTOT /PARA=GTOT_P" & sxlocation & "GTOT"
                PrintLine(1, strwritedata)        ' Retrieve GTOTO
            End If
            If sxdata.Contains("HAUM") Then
                strwritedata = "H HAUM /PARA=HAUM_P" & sxlocation & "HAUM"
                PrintLine(1, strwritedata)        ' Retrieve HAUMO
            End If
            If sxdata.Contains("HKUM") Then
                strwritedata = "H HKUM /PARA=HKUM_P" & sxlocation & "HKUM"
                PrintLine(1, strwritedata)        ' Retrieve HKUMO
            End If
            If sxdata.Contains("HWUM") Then
                strwritedata = "H HWUM /PARA=HWUM_P" & sxlocation & "HWUM"
                PrintLine(1, strwritedata)        ' Retrieve HWUMO
            End If
            If sxdata.Contains("KAUM") Then
                strwritedata = "H KAUM /PARA=KAUM_P" & sxlocation & "KAUM"
                PrintLine(1, strwritedata)        ' Retrieve KAUMO
            End If
            If sxdata.Contains("KNUM") Then
                strwritedata = "H KNUM /PARA=KNUM_P" & sxlocation & "KNUM"
                PrintLine(1, strwritedata)        ' Retrieve KNUMO
            End If
            If sxdata.Contains("KSUM") Then
                strwritedata = "H KSUM /PARA=KSUM_P" & sxlocation & "KSUM"
                PrintLine(1, strwritedata)        ' Retrieve KSUMO
            End If
            If sxdata.Contains("MWUM") Then
                strwritedata = "H MWUM /PARA=MWUM_P" & sxlocation & "MWUM"
                PrintLine(1, strwritedata)        ' Retrieve MWUMO
            End If
            If sxdata.Contains("PLUM") Then
                strwritedata = "H PLUM /PARA=PLUM_P" & sxlocation & "PLUM"
                PrintLine(1, strwritedata)        ' Retrieve PLUMO
            End If
            If sxdata.Contains("TPUM") Then
                strwritedata = "H TPUM /PARA=TPUM_P" & sxlocation & "TPUM"
                PrintLine(1, strwritedata)        ' Retrieve TPUMO
            End If
            If sxdata.Contains("WGUM") Then
                strwritedata = "H WGUM /PARA=WGUM_P" & sxlocation & "WGUM"
                PrintLine(1, strwritedata)        ' Retrieve WGUMO
            End If
            If sxdata.Contains("ZAUM") Then
                strwritedata = "H ZAUM /PARA=ZAUM_P" & sxlocation & "ZAUM"
                PrintLine(1, strwritedata)        ' Retrieve ZAUMO
            End If
            If sxdata.Contains("BOKA") Then
                strwritedata = "H BOKA /PARA=BOKA_P" & sxlocation & "BOKA"
                PrintLine(1, strwritedata)        ' Retrieve BOKA
            End If
            If sxdata.Contains("ZEST") Then
                strwritedata = "H ZEST /PARA=ZEST_P" & sxlocation & "ZEST"
                PrintLine(1, strwritedata)        ' Retrieve ZEST
            End If
            If sxdata.Contains("WARE") Then
                ' WARE alone uses a line starting with "N", matching its N group row in
                ' SWC_VOR.dat.
                strwritedata = "N WARE" & sxlocation & "WARE"
                PrintLine(1, strwritedata)        ' Retrieve WARE
            End If
        End If

        ' Closing flushes the file before Execute_Swc_bat starts SWC_BAT.
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Starts SWC_BAT, waits for it, then collects the log files it may leave in the current
    ''' directory. swc_err.log goes into com_err.log, the other logs go into com_log.log, and each
    ''' source log is deleted after copying. The exit code is then set by whether com_err.log
    ''' exists, and the control files are removed before the process exits.
    ''' </summary>
    Private Sub Execute_Swc_bat()
        ' Any failing statement below is skipped and the next one runs, so a missing or locked log
        ' file never stops the run. The result still comes only from the com_err.log check at the
        ' end. This also covers Console.Clear, which throws when console output is redirected.
        ' A log that cannot be opened leaves objReader Nothing, so each read loop tests
        ' objReader?.EndOfStream: Nothing ends the loop, where a failing test would fall into it.
        On Error Resume Next
        Dim strprocdata As String = Nothing
        Console.Clear()
        ' Passing True makes Shell wait until SWC_BAT ends, so the logs read below are complete.
        ' The window is minimized but keeps focus. The argument is the control file's name without
        ' its ".anw" extension.
        Shell("SWC_BAT SWC_ANW", AppWinStyle.MinimizedFocus, True)
        ' The lines of swc_err.log are appended to com_err.log, and that copy alone decides
        ' failure further down. Main deleted com_err.log at start, so on this path com_err.log
        ' exists at the end only if this branch created it.
        If IO.File.Exists(CurDir() & "\swc_err.log") Then
            ' File number 1 is free here because both control-file writers closed it.
            FileOpen(1, CurDir() & "\com_err.log", OpenMode.Append, OpenAccess.ReadWrite, OpenShare.Shared)
            Dim objReader As New IO.StreamReader(CurDir() & "\swc_err.log")
            Do While objReader?.EndOfStream <> True
                strprocdata = objReader.ReadLine()
                PrintLine(1, strprocdata)
            Loop
            objReader.Close()
            'Delete previous Log file 
            IO.File.Delete(CurDir() & "\swc_err.log")
            FileClose(1)
        End If
        ' com_log.log is opened in Append mode and never deleted, so it keeps the collected logs
        ' of every run. It is opened, and so created, even when none of the logs below exists.
        FileOpen(2, CurDir() & "\com_log.log", OpenMode.Append, OpenAccess.ReadWrite, OpenShare.Shared)
        ' Each log that is found is copied under a header of two blank lines, its file name and
        ' one more blank line. It is then deleted, so a later run cannot copy it again.
        If IO.File.Exists(CurDir() & "\swc_bat.log") Then
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = "swc_bat.log"
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            Dim objReader As New IO.StreamReader(CurDir() & "\swc_bat.log")
            Do While objReader?.EndOfStream <> True
                strprocdata = objReader.ReadLine()
                PrintLine(2, strprocdata)
            Loop
            objReader.Close()
            IO.File.Delete(CurDir() & "\swc_bat.log")
        End If
        ' Same header, copy and delete steps for swc_cmd.log.
        If IO.File.Exists(CurDir() & "\swc_cmd.log") Then
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = "swc_cmd.log"
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            Dim objReader As New IO.StreamReader(CurDir() & "\swc_cmd.log")
            Do While objReader?.EndOfStream <> True
                strprocdata = objReader.ReadLine()
                PrintLine(2, strprocdata)
            Loop
            objReader.Close()
            IO.File.Delete(CurDir() & "\swc_cmd.log")
        End If
        ' Same header, copy and delete steps for swc_ftp.log.
        If IO.File.Exists(CurDir() & "\swc_ftp.log") Then
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = "swc_ftp.log"
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            Dim objReader As New IO.StreamReader(CurDir() & "\swc_ftp.log")
            Do While objReader?.EndOfStream <> True
                strprocdata = objReader.ReadLine()
                PrintLine(2, strprocdata)
            Loop
            objReader.Close()
            IO.File.Delete(CurDir() & "\swc_ftp.log")
        End If
        ' Same header, copy and delete steps for swc_stat.log.
        If IO.File.Exists(CurDir() & "\swc_stat.log") Then
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = "swc_stat.log"
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            Dim objReader As New IO.StreamReader(CurDir() & "\swc_stat.log")
            Do While objReader?.EndOfStream <> True
                strprocdata = objReader.ReadLine()
                PrintLine(2, strprocdata)
            Loop
            objReader.Close()
            IO.File.Delete(CurDir() & "\swc_stat.log")
        End If
        ' Same header, copy and delete steps for sxa_log.log.
        If IO.File.Exists(CurDir() & "\sxa_log.log") Then
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            strprocdata = "sxa_log.log"
            PrintLine(2, strprocdata)
            strprocdata = ""
            PrintLine(2, strprocdata)
            Dim objReader As New IO.StreamReader(CurDir() & "\sxa_log.log")
            Do While objReader?.EndOfStream <> True
                strprocdata = objReader.ReadLine()
                PrintLine(2, strprocdata)
            Loop
            objReader.Close()
            IO.File.Delete(CurDir() & "\sxa_log.log")
        End If
        ' File number 2 is closed before the result check, so no file is open when the process
        ' exits.
        FileClose(2)

        ' The file's presence decides the result, not its content, so even an empty swc_err.log
        ' leads to com_err.log and exit code 1.
        If IO.File.Exists(CurDir() & "\com_err.log") Then
            Console.WriteLine("Last operation had errors.  Please check the error log (com_err.log) for details.")
            'Delete SWC_ANW.anw and SWC_VOR.dat
            Delete_SystemFiles()
            ' Both outcomes remove the control files first, so neither SWC_ANW.anw nor SWC_VOR.dat
            ' remains after a run that reaches this point.
            Environment.Exit(1)
        Else
            Console.WriteLine("Last operation has been successful.")
            'Delete SWC_ANW.anw and SWC_VOR.dat
            Delete_SystemFiles()
            Environment.Exit(0)
        End If
    End Sub

    ''' <summary>
    ''' Removes the two control files from the current directory if they are present. Main calls it
    ''' before anything is written, because both writers open their files in Append mode, and each
    ''' exit path calls it again so the files do not outlive the process.
    ''' </summary>
    Private Sub Delete_SystemFiles()
        If IO.File.Exists(CurDir() & "\SWC_ANW.anw") Then IO.File.Delete(CurDir() & "\SWC_ANW.anw")
        If IO.File.Exists(CurDir() & "\SWC_VOR.dat") Then IO.File.Delete(CurDir() & "\SWC_VOR.dat")
    End Sub

End Module
