' Declares the main form's shared public fields, plus Windows virtual-key codes, message constants
' and a user32 keybd_event import for synthesizing keystrokes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Declared without As, so both fields are typed Object.
    ''' </summary>
    Public Status1
    Public Status2
    Public DataSkip As String
    Public OldSelOpt As Short
    Public PZPFile As Boolean
    Private Const VK_MENU As Short = &H12
    Private Const VK_SNAPSHOT As Short = &H2C
    ''' <summary>
    ''' Passed as dwFlags, this makes keybd_event send a key release rather than a press.
    ''' </summary>
    Private Const KEYEVENTF_KEYUP As Short = &H2
    Private Const WM_COMMAND As Short = &H111

    ''' <summary>
    ''' Injects a synthetic key event into the system input stream.
    ''' </summary>
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

End Class
