' Helpers that put native windows and controls together with the application's forms through Win32
' calls into USER32 and shell32. AttachOverlay places a picture box inside the left edge of a text
' box and widens the edit control's left margin so typed text starts after the image. OpenInWord
' starts a visible Word instance through COM and creates a document from the given path.
' LaunchAndEmbed starts a program, waits until it accepts input, then makes its main window a
' maximized child of a form. Each method catches its own exceptions and reports them instead of
' passing them on.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop

Module WindowHelpers
    ''+++++++++++++++++++++++++++++ Funktions- Declaration Start ++++++++++++++
    Private Const EcLeftMargin As Byte = 1
    ''' <summary>
    ''' EmSetMargins is the edit control message EM_SETMARGINS, and EcLeftMargin is its flag for
    ''' changing only the left margin.
    ''' </summary>
    Private Const EmSetMargins As Byte = 211
    Private Const GwlUserData As Integer = -21
    Private Const GwlWndProc As Integer = -4
    Private Const ExNoParentNotify As Integer = 4
    Private Const StyleNone As Integer = 0
    Private Const ExTopmost As Integer = 8
    Private Const WsMaximizeBox As Integer = 65536
    Private Const WsMinimizeBox As Integer = 131072
    Public Const OptionZero As Integer = 0
    Public Const OptionTwo As Integer = 2
    Private Const SwMaximize As Integer = 3
    Public Const StyleZero As Integer = 0
    Public Const StyleOne As Integer = 1
    Public Const StyleThree As Integer = 3

    Private mHandle As Long
    Private mParentHandle As Long
    Private mStyle As Long
    Private mOldStyle As Long
    Private mResult As Long

    'Shell-Funktionen
    Public Declare Function ShellExecuteA Lib "shell32" (ByVal xhWindow As Long,
                ByVal lpOperation As String, ByVal lpFile As String,
                ByVal lpParameters As String, ByVal lpDirectory As String,
                ByVal nShowCmd As Long) As Long

    Private Declare Function SetWindowLongA Lib "USER32.DLL" (ByVal hwnd As Long, ByVal nIndex As Long, ByVal dwNewLong As Long) As Long
    Private Declare Function SetParent Lib "USER32.DLL" Alias "SetParent" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
    Private Declare Function SetParentLong Lib "USER32.DLL" Alias "SetParent" (ByVal hWndChild As Long, ByVal hWndNewParent As Long) As Long
    Private Declare Function ShowWindow Lib "USER32.DLL" (ByVal hwnd As IntPtr, ByVal nCmdShow As Int32) As Boolean
    Private Declare Function GetForegroundWindow Lib "USER32.DLL" () As IntPtr

    Private Declare Function GetParent Lib "USER32.DLL" (ByVal xhWindow As Long) As Long

    Public Declare Function ShowScrollBar Lib "USER32.DLL" (ByVal hwnd As IntPtr, ByVal wBar As Integer, ByVal bShow As Boolean) As Long
    Public Declare Function GetWindowLongA Lib "USER32.DLL" (ByVal hwnd As Long, ByVal nIndex As Long) As Long
    Public Declare Function FindWindowA Lib "USER32.DLL" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long
    Public Declare Function FindWindowExA Lib "USER32.DLL" (ByVal hWndParent As Long, ByVal hWndChildAfter As Long, ByVal lpszClass As String, ByVal lpszWindow As String) As Long

    Public Declare Function BringWindowToTop Lib "USER32.DLL" (ByVal hwnd As IntPtr) As Boolean
    Public Declare Function SetForegroundWindow Lib "USER32.DLL" (ByVal hwnd As IntPtr) As Boolean
    Public Declare Function SendMessageA Lib "USER32.DLL" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Sub AttachOverlay(ByVal xTForm As Form, ByVal xTTextBox As TextBox, ByVal xTPictureBox As PictureBox)
        Try
            Dim leftMargin As Integer
            With xTTextBox
                xTPictureBox.BackColor = .BackColor
                ' The offset is taken from the text box's Left and Top, so the image lands 4
                ' pixels in and 3 pixels down from the box's corner.
                xTPictureBox.Location = New Point(.Left + 4, .Top + 3)
                xTPictureBox.BringToFront()
                ' The margin is the image width plus 3 pixels, so a 16-pixel image gives a margin
                ' of 19 and the first character starts just right of it.
                leftMargin = xTPictureBox.Width + 3
                ' The low word of lParam carries the left margin in pixels, and the right margin
                ' is left unchanged.
                SendMessageA(New IntPtr(.Handle.ToInt32), EmSetMargins, EcLeftMargin, leftMargin)
            End With

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Function OpenInWord(ByVal xhWindow As String) As Boolean


        Try

            Dim NoUnvisible As Word.Application

            ' The ProgID for CreateObject comes from the resource table, so the COM class is
            ' chosen there.
            NoUnvisible = CreateObject(ResourceStrings.LookupString(410814), "")

            With NoUnvisible
                .Visible = True
                With .Documents
                    ' Documents.Add uses the path as a template, so Word creates a new document
                    ' based on that file rather than opening the file itself.
                    .Add(xhWindow)
                End With
            End With

            ' True is returned only when the COM calls raise no error; any failure shows its
            ' message and returns False.
            OpenInWord = True
        Catch ex As Exception
            MsgBox(ex.Message)
            OpenInWord = False
        End Try

    End Function
    Public Sub LaunchAndEmbed(ByVal xhWindow As String, ByVal xTForm As Form)
        Try
            Using xProcess As Process = Process.Start(xhWindow)

            ' MainWindowHandle is read only after the new process has reached an idle message
            ' loop, because before that it may have no main window.
            xProcess.WaitForInputIdle()

            Dim xHandle As IntPtr

            ' The window docked is the started process's main window.
            xHandle = xProcess.MainWindowHandle

            ' Reparenting makes the external window a child of the form, so it moves with the form
            ' and is clipped to it.
            SetParent(xHandle, xTForm.Handle)

            ' The value 3 is SW_MAXIMIZE, which makes the embedded window fill the form's client
            ' area.
            ShowWindow(xHandle, 3)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), ResourceStrings.LookupString(68460))
        End Try

    End Sub
End Module
