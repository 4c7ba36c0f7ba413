Imports System.Threading.Thread
Public Class Shell
    ''' <summary>
    ''' Win32 flag, message and return values passed to or compared against the declarations below;
    ''' the composite QS_ masks are built with Or, so QS_MOUSE is &amp;H2 Or &amp;H4 = &amp;H6 and
    ''' QS_INPUT adds &amp;H1 to give &amp;H7.
    ''' </summary>
    Public Const NORMAL_PRIORITY_CLASS As Integer = &H20
    Public Const STARTF_USESTDHANDLES As Integer = &H100I
    Public Const STARTF_USESHOWWINDOW As Short = &H1I
    Public Const SW_HIDE As Short = 0
    Public Const INFINITE As Short = -1
    Public Const WAIT_ABANDONED As Integer = &H80
    Public Const WAIT_ABANDONED_0 As Integer = &H80
    Public Const WAIT_FAILED As Integer = -1
    Public Const WAIT_IO_COMPLETION As Integer = &HC0
    Public Const WAIT_OBJECT_0 As Integer = 0
    Public Const WAIT_OBJECT_1 As Integer = 1
    Public Const WAIT_TIMEOUT As Integer = &H102
    Public Const ERROR_ALREADY_EXISTS As Short = 183
    Public Const QS_HOTKEY As Integer = &H80
    Public Const QS_KEY As Integer = &H1
    Public Const QS_MOUSEBUTTON As Integer = &H4
    Public Const QS_MOUSEMOVE As Integer = &H2
    Public Const QS_PAINT As Integer = &H20
    Public Const QS_POSTMESSAGE As Integer = &H8
    Public Const QS_SENDMESSAGE As Integer = &H40
    Public Const QS_TIMER As Integer = &H10
    Public Const QS_MOUSE As Integer = (QS_MOUSEMOVE Or QS_MOUSEBUTTON)
    Public Const QS_INPUT As Integer = (QS_MOUSE Or QS_KEY)
    Public Const QS_ALLEVENTS As Integer = (QS_INPUT Or QS_POSTMESSAGE Or QS_TIMER Or QS_PAINT Or QS_HOTKEY)
    ''' <summary>
    ''' Or-ing the eight single QS_ bits gives &amp;HFF, which is 255; getWindowCaption and
    ''' getForegroundApp reuse this constant as the length of their title buffers.
    ''' </summary>
    Public Const QS_ALLINPUT As Integer = (QS_SENDMESSAGE Or QS_PAINT Or QS_TIMER Or QS_POSTMESSAGE Or QS_MOUSEBUTTON Or QS_MOUSEMOVE Or QS_HOTKEY Or QS_KEY)
    Public Const WM_SYSCOMMAND As Short = &H112I
    Public Const SC_MAXIMIZE As Integer = &HF030   'Maximizes the window.
    Public Const SC_RESTORE As Integer = &HF120
    Public Const SC_CLOSE As Integer = &HF060   'Closes the window.
    Public Const WM_SETTEXT As Short = &HC
    Public Const WM_GETTEXT As Short = &HD
    Public Const WM_GETTEXTLENGTH As Short = &HE
    Public Const SW_MAXIMIZE As Short = 3
    Public Const FORMAT_MESSAGE_FROM_SYSTEM = &H1000I
    Public Const GW_CHILD As Short = 5
    Public Const GW_OWNER As Short = 4
    Public Const GW_HWNDNEXT As Short = 2
    Public Const GWL_HWNDPARENT As Short = (-8)
    Public Const WM_CLOSE As Short = &H10
    Public Const SYNCHRONIZE = &H100000
    Public Const PROCESS_TERMINATE As Integer = &H1

    ''' <summary>
    ''' Handles, window handles and pointers are declared as Integer throughout, matching their
    ''' 32-bit width, and the A aliases pass String arguments as ANSI text.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer

    ''' <summary>
    ''' A ByVal String in a Declare is marshalled as a writable ANSI buffer whose contents come back
    ''' to the caller, so callers must pre-size the string, as GetUserName, ApiErrorText, ExecDOS
    ''' and the window-title functions do.
    ''' </summary>
    Public Declare Function GetUserNameAPI Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    ''' <summary>
    ''' Passed by reference to CreatePipe and CreateProcessA; ExecDOS sets nLength to the structure
    ''' size and bInheritHandle to nonzero so the pipe handles can be inherited by the child, while
    ''' ExecCmd passes it all zero.
    ''' </summary>
    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' Field order and widths mirror the Win32 layout; callers set cb to Len of the structure
    ''' before CreateProcessA, and dwFlags decides whether wShowWindow and the three std handles are
    ''' honoured.
    ''' </summary>
    Public Structure STARTUPINFO
        Dim cb As Integer
        Dim lpReserved As Integer
        Dim lpDesktop As Integer
        Dim lpTitle As Integer
        Dim dwX As Integer
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Integer
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure

    ''' <summary>
    ''' Filled by CreateProcessA; the caller owns both hProcess and hThread and must close them with
    ''' CloseHandle, as ExecCmd and ExecDOS do.
    ''' </summary>
    Public Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessID As Integer
        Dim dwThreadID As Integer
    End Structure

    Public Declare Function CreatePipe Lib "kernel32" (ByRef phReadPipe As Integer, ByRef phWritePipe As Integer, ByRef lpPipeAttributes As SECURITY_ATTRIBUTES, ByVal nSize As Integer) As Integer

    Public Declare Function ReadFile Lib "kernel32" (ByVal hFile As Integer, ByVal lpBuffer As String, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Object) As Integer

    Public Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByRef lpProcessAttributes As SECURITY_ATTRIBUTES, ByRef lpThreadAttributes As SECURITY_ATTRIBUTES, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer

    Public Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    Public Declare Function CreateWaitableTimer Lib "kernel32" Alias "CreateWaitableTimerA" (ByVal lpSemaphoreAttributes As Integer, ByVal bManualReset As Integer, ByVal lpName As String) As Integer

    Public Declare Function OpenWaitableTimer Lib "kernel32" Alias "OpenWaitableTimerA" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal lpName As String) As Integer

    Public Declare Function SetWaitableTimer Lib "kernel32" (ByVal hTimer As Integer, ByRef lpDueTime As FILETIME, ByVal lPeriod As Integer, ByVal pfnCompletionRoutine As Integer, ByVal lpArgToCompletionRoutine As Integer, ByVal fResume As Integer) As Integer

    Public Declare Function CancelWaitableTimer Lib "kernel32" (ByVal hTimer As Integer)

    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    Public Declare Function MsgWaitForMultipleObjects Lib "user32" (ByVal nCount As Integer, ByRef pHandles As Integer, ByVal fWaitAll As Integer, ByVal dwMilliseconds As Integer, ByVal dwWakeMask As Integer) As Integer

    Public Declare Function IsWindowVisible Lib "user32" (ByVal hWnd As Integer) As Integer

    Public Declare Function IsWindowEnabled Lib "user32" (ByVal hWnd As Integer) As Integer

    Public Declare Function LockWindowUpdate Lib "user32" (ByVal hwndLock As Integer) As Integer

    Public Declare Function GetDesktopWindow Lib "user32" () As Integer

    Public Declare Function GetForegroundWindow Lib "user32" () As Integer

    Public Declare Function GetWindow Lib "user32" (ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer

    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer

    Public Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String) As Integer

    Public Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As Integer, ByRef lParam As Object) As Integer

    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessID As Integer) As Integer

    Public Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer

    Public Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByRef lpdwProcessId As Integer) As Integer

    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer) As Integer

    Public Declare Function PostMessageByString Lib "user32" Alias "PostMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AnsiBStr)> ByRef lParam As String) As Integer
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Object) As Integer

    Public Declare Function SendMessageByString Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer

    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Object) As Integer

    Public Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByRef lpSource As Object, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer

    Public Declare Function ShowWindow Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
    Public Declare Function ShowWindowAsync Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer

    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Public Declare Function BringWindowToTop Lib "user32" (ByVal hWnd As Integer) As Integer

    ''' <summary>
    ''' Opens the process for terminate and synchronize access, ends it with exit code 0 and closes
    ''' the handle; returns False without logging when the process cannot be opened, and logs the
    ''' system error text when termination fails.
    ''' </summary>
    Public Shared Function ProcessKill(ByVal processID As Integer) As Boolean

        ' Kill the process specified by processID. A ProcessID is available from:
        '     (1) Shell's return value:   varID = Shell("notepad.exe",vbNormalFocus)
        '     (2) Task Manager: Select the "Processes" tab and choose
        '                       View/Select Columns/PID from the menu.
        ' Example:  ProcessKill(1077)   (kill process ID #1077)

        Dim processHnd As Integer
        Dim success As Boolean

        success = False

        ' open the existing local process object
        processHnd = OpenProcess(PROCESS_TERMINATE Or SYNCHRONIZE, 0, processID)

        ' A zero handle means OpenProcess failed, for example for an unknown ID or denied access,
        ' so nothing is terminated or closed.
        If (processHnd <> 0) Then
            ' terminate the process
            If TerminateProcess(processHnd, 0) Then
                success = True
            Else
                ApiErrorDump(Err.LastDllError, "TerminateProcess")
            End If
            ' The handle is closed whether or not termination succeeded, so each successful
            ' OpenProcess is paired with one CloseHandle.
            CloseHandle(processHnd)
        End If
        Return success

    End Function

    ''' <summary>
    ''' Writes "Source error:N -- text" to the debug output on one line with no trailing newline; an
    ''' empty Source prints "API" instead.
    ''' </summary>
    Public Shared Sub ApiErrorDump(ByVal ErrNum As Integer, Optional ByVal Source As String = "")

        ' Len returns the character count, and any nonzero count converts to True.
        If Len(Source) Then
            Debug.Write(Trim(Source))
        Else
            Debug.Write("API")
        End If

        Debug.Write(" error:" & CStr(ErrNum) & " -- ")
        Debug.Write(ApiErrorText(ErrNum))

    End Sub

    Public Shared Function ApiErrorText(ByVal ErrNum As Integer) As String

        'obtains API error message text

        Dim msg As String = Space(1024), bytes As Integer

        ' FormatMessage writes the system text into msg and returns the number of characters
        ' written, or 0 when the code has no message; msg holds 1024 characters so Len(msg) tells
        ' the API the buffer size.
        bytes = FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM, 0, ErrNum, 0, msg, Len(msg), 0)
        If bytes Then
            ' Only the first bytes characters are real text; the rest of the buffer is still
            ' padding spaces.
            ApiErrorText = Mid$(msg, 1, bytes)
        Else
            ApiErrorText = "Error (" & CStr(ErrNum) & ") not defined."
        End If

    End Function

    ''' <summary>
    ''' Polls the clock every 10 ms and calls DoEvents between sleeps, so the UI keeps repainting;
    ''' the loop always runs once, so a zero or negative count still pauses about 10 ms, and because
    ''' it compares against Now the pause follows wall-clock time.
    ''' </summary>
    Public Shared Sub Wait(ByRef lNumberOfSeconds As Double)

        'Pauses code execution for specified number of seconds while
        'messages are still pumped.

        Dim endTime As Date = Now.AddSeconds(lNumberOfSeconds)
        Do
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
        Loop Until Now >= endTime

    End Sub

    Public Shared Function GetUserName() As String

        Dim nSize As Integer
        Dim lpName As String, retval As Integer

        ' 255 characters are offered; on success GetUserNameA rewrites nSize as the name length
        ' including its terminating null.
        nSize = 255
        lpName = New String(Chr(0), nSize)
        retval = GetUserNameAPI(lpName, nSize)
        If retval Then
            ' nSize - 1 drops the null, so a three-letter name reported with nSize 4 yields
            ' Mid(lpName, 1, 3).
            GetUserName = Mid(lpName, 1, nSize - 1)
        Else
            GetUserName = ""
        End If

    End Function

    ''' <summary>
    ''' Starts cmdLine as a new process with inheritable handles and normal priority, returns its
    ''' process ID, and by default hides its window and waits for it to finish. Both optional
    ''' arguments are Objects so that an omitted value, Nothing, can be told apart and turned into
    ''' True.
    ''' </summary>
    Public Shared Function ExecCmd(ByRef cmdLine As String, Optional ByRef procHide As Object = Nothing, Optional ByRef WaitForFinish As Object = Nothing) As Integer

        'May also be used to return the PROCESS ID, but more often runs
        'listed programs such as Kill.exe and Move.exe which do not
        'provide user interface

        Dim proc As PROCESS_INFORMATION
        Dim ret As Integer
        Dim sa As SECURITY_ATTRIBUTES
        Dim start As STARTUPINFO
        Dim secs As Double

        ' populate Start info structure
        If IsNothing(procHide) Then procHide = True
        If IsNothing(WaitForFinish) Then WaitForFinish = True   ' since we're using WaitForSingleObject

        System.Windows.Forms.Application.DoEvents()
        ' cb must hold the structure size for CreateProcessA to accept the structure.
        start.cb = Len(start)
        If procHide Then
            ' SW_HIDE in wShowWindow only takes effect because STARTF_USESHOWWINDOW is set in
            ' dwFlags; with procHide False both stay zero and the child uses its default show
            ' state.
            start.dwFlags = STARTF_USESHOWWINDOW
            start.wShowWindow = SW_HIDE
        End If

        ' The all-zero sa gives default security for process and thread; 0& for application name,
        ' environment and directory means the executable comes from the first token of cmdLine and
        ' the child inherits this process's environment and current directory.
        ret = CreateProcessA(0&, cmdLine, sa, sa, True, NORMAL_PRIORITY_CLASS, _
                             0&, 0&, start, proc)

        ' return PROCESS ID 
        ExecCmd = proc.dwProcessID

        ' Wait for process to end if requested
        If WaitForFinish Then
            ' The wait runs in two stages: two seconds of Wait keep messages pumped, then
            ' WaitForSingleObject with INFINITE (-1) blocks the calling thread without pumping
            ' until the child exits.
            secs = 2
            Wait(secs)

            ret = WaitForSingleObject(proc.hProcess, INFINITE)
        End If

        ' no more need for the thread, so close its handle

        GetExitCodeProcess(proc.hProcess, ret)

        ' Both handles from PROCESS_INFORMATION are released here whether or not the wait ran.
        CloseHandle(proc.hThread)
        CloseHandle(proc.hProcess)

        System.Windows.Forms.Application.DoEvents()

    End Function

    ''' <summary>
    ''' Resolves cmdLine to an absolute path against the current directory before starting it, so a
    ''' relative name depends on the directory the program is running in.
    ''' </summary>
    Public Shared Function ExecFile(ByRef cmdLine As String, Optional ByRef focus As AppWinStyle = AppWinStyle.NormalFocus)

        'this function simply runs a process and returns
        'the error result. Basically a call to the API function
        'ShellExecute

        ' Opens the file with the desktop's program, as ShellExecute did; 33 = success, 2 = failed.
        Try
            Process.Start(Path.GetFullPath(cmdLine))
            ExecFile = 33
        Catch
            ExecFile = 2
        End Try
    End Function

    ''' <summary>
    ''' Runs sCmdline hidden with its standard output and standard error joined into one anonymous
    ''' pipe, reads the pipe until it breaks, and returns everything read; when tOutput is given,
    ''' its late-bound Caption is updated live. Failures to create the pipe or process come back as
    ''' text beginning "CreatePipe failed" or "CreateProcess failed" rather than as an exception.
    ''' </summary>
    Public Shared Function ExecDOS(ByRef sCmdline As String, Optional ByRef tOutput As Object = Nothing) As String

        'Executes a DOS Program

        'also will execute KILL.EXE or MOVE.EXE - such executables will have no
        'output to return but will run if located in specified path

        ' Declare the structures needed  as type not class
        Dim proc As PROCESS_INFORMATION

        Dim ret As Integer
        Dim sa As SECURITY_ATTRIBUTES
        Dim start As STARTUPINFO

        Dim hReadPipe As Integer
        Dim hWritePipe As Integer
        Dim sBuffer As String
        Dim lBytesRead As Integer
        Dim sOutput As String

        ' initialize security attributes structure
        sBuffer = Space(256)
        ' nLength must be the structure size; sBuffer, sized just above, holds 256 characters to
        ' match the count given to ReadFile.
        sa.nLength = Len(sa)
        ' allow handle to be inherited
        sa.bInheritHandle = True

        ' create an inheritable pipe
        ret = CreatePipe(hReadPipe, hWritePipe, sa, 0)
        If ret = 0 Then
            ExecDOS = "CreatePipe failed. Error: " & Err.LastDllError
            Exit Function
        End If

        ' populate Start info structure
        start.cb = Len(start)
        ' STARTF_USESTDHANDLES makes the child use hStdOutput and hStdError, both set to the
        ' pipe's write end, while hStdInput is left zero; STARTF_USESHOWWINDOW makes SW_HIDE
        ' apply.
        start.dwFlags = STARTF_USESTDHANDLES Or STARTF_USESHOWWINDOW
        start.hStdOutput = hWritePipe
        start.hStdError = hWritePipe
        start.wShowWindow = SW_HIDE

        ' start the Process

        ret = CreateProcessA(0&, sCmdline, sa, sa, True, NORMAL_PRIORITY_CLASS, 0&, 0&, start, proc)
        If ret = 0 Then
            ExecDOS = "CreateProcess failed. Error: " & Err.LastDllError & " - " & Err.Description
            ' On this path both pipe ends are closed before returning, so each handle CreatePipe
            ' made is released here too.
            CloseHandle(hWritePipe)
            CloseHandle(hReadPipe)
            Exit Function
        End If

        ' Free handle used in the child process
        CloseHandle(hWritePipe)

        ' The parent's copy of the write end was closed just above so that, once the child exits,
        ' no write handle remains and ReadFile returns 0, ending the loop; with that copy still
        ' open ReadFile would keep waiting.
        If Not tOutput Is Nothing Then tOutput.Caption = ""

        sOutput = ""
        ' read the pipe and return the output

        Do
            ' ReadFile blocks until data arrives or the pipe breaks, reporting at most 256 bytes
            ' in lBytesRead and resetting it to 0 on failure.
            ret = ReadFile(hReadPipe, sBuffer, 256, lBytesRead, 0)
            ' Every chunk is prefixed with vbCrLf, so the result starts with a line break, a break
            ' appears at each chunk boundary, and the final failed read adds one more; reads of
            ' 256 and 40 bytes give CrLf, 256 chars, CrLf, 40 chars, CrLf.
            sOutput = sOutput & vbCrLf & Left(sBuffer, CShort(lBytesRead))
            If Not tOutput Is Nothing Then
                ' The live caption gets each chunk with carriage returns removed and surrounding
                ' spaces trimmed, so it can differ from the returned text.
                tOutput.Caption = tOutput.Caption + Trim$(Replace(Left(sBuffer, CShort(lBytesRead)), vbCr, ""))
                System.Windows.Forms.Application.DoEvents()
            End If
        Loop While ret <> 0

        ' Handles are closed only after reading ends, and the process is not waited on separately
        ' because the loop ends only when the pipe breaks.
        CloseHandle(proc.hProcess)
        CloseHandle(proc.hThread)
        CloseHandle(hReadPipe)

        ExecDOS = sOutput

    End Function

    ''' <summary>
    ''' Walks the top-level windows in Z order and stops at the first whose title contains appName
    ''' as a substring; that window is then killed, maximized or restored, with killApp taking
    ''' priority over maximizeApp and maximizeApp over restoreApp. Returns True when such a window
    ''' was found, whatever action followed.
    ''' </summary>
    Public Shared Function checkForRunningApp(ByRef appName As Object, Optional ByRef killApp As Boolean = False, Optional ByRef maximizeApp As Boolean = False, Optional ByRef restoreApp As Boolean = False) As Boolean

        'Returns True if appName is loaded
        'If restoreApp is True and name is loaded and window is minimized, restores it
        'If maximizeApp is True and name is loaded, maximizes window
        'If killApp is True and appName is loaded kill it, then returns True

        Dim hwnd, hwndR, hProcID As Integer
        Dim sString, sLC As String
        Dim appLoaded As Boolean

        sString = Space(255) 'Allocate some space

        'Clear the buffer and get the text.
        If IsNothing(killApp) Then killApp = False
        If IsNothing(maximizeApp) Then maximizeApp = False
        If IsNothing(restoreApp) Then restoreApp = False
        appLoaded = False
        ' Children of the desktop window are the top-level windows; GW_CHILD gives the first and
        ' GW_HWNDNEXT each next one, until GetWindow returns 0.
        hwnd = GetDesktopWindow()
        hwndR = GetWindow(hwnd, GW_CHILD)
        While hwndR
            System.Windows.Forms.Application.DoEvents()
            GetWindowText(hwndR, sString, Len(sString))
            ' A leading null means GetWindowText wrote an empty title, so untitled windows are
            ' skipped; otherwise the text up to the first null is the title, and older characters
            ' left in the reused buffer are ignored.
            If Mid$(sString, 1, 1) <> Chr(0) Then
                sLC = Mid$(sString, 1, InStr(sString, Chr(0)) - 1)
                ' InStr is a case-sensitive substring test under the default binary compare, so
                ' "Notepad" matches "Untitled - Notepad" but not "NOTEPAD".
                If InStr(sLC, appName) Then
                    appLoaded = True
                    If killApp Then
                        ' ProcessKill needs the window's owning process ID, and terminating that
                        ' process closes all of its windows, not only this one.
                        Call GetWindowThreadProcessId(hwndR, hProcID)
                        Call ProcessKill(hProcID)
                    ElseIf maximizeApp Then
                        ' WM_SYSCOMMAND with SC_MAXIMIZE or SC_RESTORE acts like choosing that
                        ' command from the window menu, and SendMessage waits until the target
                        ' window has handled it.
                        SendMessage(hwndR, WM_SYSCOMMAND, SC_MAXIMIZE, 0)
                        BringWindowToTop(hwndR)
                    ElseIf restoreApp Then
                        SendMessage(hwndR, WM_SYSCOMMAND, SC_RESTORE, 0)
                        BringWindowToTop(hwndR)
                    End If
                    Exit While
                End If
            End If
            hwndR = GetWindow(hwndR, GW_HWNDNEXT)
        End While
        Return appLoaded

    End Function

    ''' <summary>
    ''' Uses the same top-level window walk as checkForRunningApp but only reads titles, returning
    ''' the first that contains includesText and, when excludesText is not empty, does not contain
    ''' excludesText; returns "" when none qualifies.
    ''' </summary>
    Public Shared Function getWindowCaption(ByVal includesText As String, Optional ByVal excludesText As String = "") As String

        'Returns first Windows application caption (title bar) that includes 
        'whatever is specified in includesText

        Dim hwnd, hwndR As Integer
        Dim sString, sLC As String

        sString = Space(QS_ALLINPUT) 'Allocate some space

        'Clear the buffer and get the text.

        hwnd = GetDesktopWindow()
        hwndR = GetWindow(hwnd, GW_CHILD)
        getWindowCaption = ""

        While hwndR
            GetWindowText(hwndR, sString, Len(sString))
            If Mid$(sString, 1, 1) <> Chr(0) Then
                sLC = Mid$(sString, 1, InStr(sString, Chr(0)) - 1)
                If String.IsNullOrEmpty(excludesText) Then
                    ' An empty includesText makes InStr return 1, so the first titled window is
                    ' returned.
                    If InStr(sLC, includesText) Then
                        getWindowCaption = sLC
                        Exit While
                    End If
                Else
                    ' And here works on numbers: a match position such as 5 And True (-1) is 5,
                    ' nonzero, while any hit on excludesText turns the right side into False (0)
                    ' and the whole test into 0.
                    If InStr(sLC, includesText) And InStr(sLC, excludesText) = 0 Then
                        getWindowCaption = sLC
                        Exit While
                    End If
                End If
            End If
            hwndR = GetWindow(hwndR, GW_HWNDNEXT)
        End While

    End Function

    ''' <summary>
    ''' Returns the title of the window that currently has the foreground, cut at the null
    ''' GetWindowText writes after it; the return type is left unspecified, so the string comes back
    ''' as an Object.
    ''' </summary>
    Public Shared Function getForegroundApp()

        Dim ret As Integer
        Dim sString As String

        sString = Space(QS_ALLINPUT)  'Allocate some space

        ' Clear the buffer and get the text.
        ret = GetForegroundWindow()
        GetWindowText(ret, sString, Len(sString))
        getForegroundApp = Mid(sString, 1, InStr(sString, Chr(0)) - 1)

    End Function

End Class
