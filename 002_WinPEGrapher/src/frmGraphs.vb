Imports Common.Common
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmGraphs
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The Windows Forms Designer rewrites the declarations in this region whenever the form is
    ''' saved in the designer, so hand edits here can be lost. A control renamed here must be
    ''' renamed everywhere the designer refers to it.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Like ToolTip1, this field is Public, but it still reaches only code in this assembly because
    ''' frmGraphs is Friend.
    ''' </summary>
    Public cdExportSave As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Sends one synthetic keyboard event through user32. A key press takes two calls: one with no
    ''' flags for the key going down, then one with KEYEVENTF_KEYUP for it coming up. If the second
    ''' call is left out, Windows treats the key as still held. The event joins the system input
    ''' stream, so it reaches whichever window has focus at that moment, which need not be this
    ''' form. Because the declaration is Private, any part of this partial class can call it, but
    ''' nothing outside the class can.
    ''' </summary>
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Friend WithEvents gbTotal As GroupBox
#End Region

    ' ----------------------------------------------------
    ' These virtual key constants can be found in
    ' WinUser.h
    ' ----------------------------------------------------
    Private Const VK_MENU As Short = &H12         ' ALT key
    ''' <summary>
    ''' Both virtual-key codes are passed as the Byte parameter bVk, so they must stay within 0 to
    ''' 255. &amp;H12 is 18 and &amp;H2C is 44. Sending VK_SNAPSHOT makes Windows copy a screen
    ''' image to the clipboard, replacing whatever the clipboard held. If VK_MENU is held down while
    ''' it is sent, the capture covers only the active window.
    ''' </summary>
    Private Const VK_SNAPSHOT As Short = &H2C         ' Print Screen key
    ' ----------------------------------------------------
    ' These flags can be found in
    ' winuser.h, reference MapVirtualKey
    ' ----------------------------------------------------
    Private Const KEYEVENTF_KEYUP As Short = &H2          ' Key Up flag
    ' ----------------------------------------------------
    ' Windows Messages
    ' ----------------------------------------------------
    Private Const WM_COMMAND As Short = &H111            ' Commnand message

    ''' <summary>
    ''' Fields declared with Dim at class level are Private. These start False on every new
    ''' frmGraphs, so their values do not carry over between instances.
    ''' </summary>
    Dim readOnlyMode As Boolean
    Dim madeChanges As Boolean

    Dim justChangeTab As Boolean
    ''' <summary>
    ''' Short limits paramX and paramY to -32768 through 32767. Both start at 0 on each new
    ''' instance.
    ''' </summary>
    Private paramX As Short
    Private paramY As Short

End Class
