' Wraps Win32 and shell calls for window and document handling. They set a text box margin so a
' picture box can sit inside it, open a file with its associated program, create a Word document
' from a template file, and embed another program's main window in a form. Each public routine
' catches its own exceptions. OpenDoc and NewDoc show the message and return False, and the other
' two show or report it and return normally.
Imports System.Runtime.InteropServices

Module modAPI

    ''' <summary>
    ''' Message and flag values for EM_SETMARGINS: with EC_LEFTMARGIN as wParam only the left margin
    ''' changes, and its width is taken from the low word of lParam.
    ''' </summary>
    Private Const EC_LEFTMARGIN As Byte = &H1
    Private Const EM_SETMARGINS As Byte = &HD3

    Private Const GWL_USERDATA As Integer = (-21)
    Private Const GWL_WNDPROC As Integer = (-4)
    Private Const DWL_DLGPROC As Integer = 4
    Private Const DWL_MSGRESULT As Integer = 0
    Private Const DWL_USER As Integer = 8
    Private Const WS_MAXIMIZEBOX = &H10000
    Private Const WS_MINIMIZEBOX = &H20000

    Public Const SW_HIDE As Integer = 0
    Public Const SW_SHOWNORMAL As Integer = 1
    Private Const SW_MAXIMIZE As Integer = 3

    Private nOldStyle As Long
    Private nOldParent As Long

    Private GUOldStyle As Long
    Private GUOldParent As Long
    Private GUhwnd As Long

    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long

    Private Declare Function SetWindowLong Lib "user32.dll" Alias "SetWindowLongA" (ByVal hwnd As Long, ByVal nIndex As Long, ByVal dwNewLong As Long) As Long


    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As IntPtr, _
                                                         ByVal hWndNewParent As IntPtr) As IntPtr
    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As Long, _
                                                     ByVal hWndNewParent As Long) As Long
    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, _
                                                          ByVal nCmdShow As Int32) As Boolean


    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr
    Private Declare Function GetParent Lib "user32" (ByVal hwnd As Long) As Long

    Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Long, ByVal nIndex As Long) As Long
    Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long
    Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hwndParent As Long, ByVal hwndChildAfter As Long, ByVal lpszClass As String, ByVal lpszWindow As String) As Long

    Public Declare Function BringWindowToTop Lib "user32" (ByVal HWnd As IntPtr) As Boolean
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, _
                                                                   ByVal wMsg As Integer, _
                                                                   ByVal wParam As Integer, _
                                                                   ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Places the picture box over the left edge of the text box, 4 pixels in and 3 down. It then
    ''' widens the text box's left margin to the picture width plus 3, so typed text starts right of
    ''' the picture; a 16-pixel picture gives a margin of 19. The picture box needs the same parent
    ''' as the text box for these coordinates to line up.
    ''' </summary>
    Public Sub TextBox_AddPicture(ByVal oForm As Form, _
                            ByVal oTextBox As TextBox, _
                            ByVal oPictureBox As System.Windows.Forms.PictureBox)

        Dim lngRightMargin As Integer

        Try
            With oTextBox
                oPictureBox.BackColor = .BackColor
                oPictureBox.Location = New Point(.Left + 4, _
                                                 .Top + 3)
                ' Bringing it to the front keeps the picture visible above the text box it
                ' overlaps.
                oPictureBox.BringToFront()
                lngRightMargin = oPictureBox.Width + 3

                SendMessage(.Handle.ToInt32, EM_SETMARGINS, EC_LEFTMARGIN, lngRightMargin)
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub


    ''' <summary>
    ''' Starts the file with the shell "open" verb, so the program registered for its type opens it.
    ''' On failure the message is shown and False is returned.
    ''' </summary>
    Public Function OpenDoc(ByVal Filename As String) As Boolean
        Try
            Dim StartInfo As New System.Diagnostics.ProcessStartInfo
            With StartInfo
                .FileName = Filename
                .Verb = "open"
            End With
            Process.Start(StartInfo)

            OpenDoc = True
        Catch ex As Exception
            MsgBox(ex.Message)
            OpenDoc = False
        End Try
    End Function

    ''' <summary>
    ''' Starts Word through late-bound COM, shows it and adds a new document that uses Filename as
    ''' its template. Word stays open for the user, and True means the document was created.
    ''' </summary>
    Public Function NewDoc(ByVal Filename As String) As Boolean
        Try
            Dim appWD As Microsoft.Office.Interop.Word.Application
            Dim myWD_Dateien As Object
            Dim myWD_Datei As Object
            Dim myFilename As Object
            appWD = CreateObject("Word.Application")
            appWD.Visible = True
            myFilename = Filename

            myWD_Datei = appWD.Documents.Add(myFilename)

            myWD_Datei = Nothing
            myWD_Dateien = Nothing
            NewDoc = True
        Catch ex As Exception
            MsgBox(ex.Message)
            NewDoc = False
        End Try
    End Function

    Public Sub SetApplicationAsChild(ByVal CallingApplication As String, _
                                     ByVal p As Form)
        Try
            ' WaitForInputIdle blocks until the new program is idle and waiting for input, so its
            ' main window handle exists before it is reparented. Disposing the Process object only
            ' frees this program's handle to it; the started program keeps running inside p.
            Using myProcess As Process = Process.Start(CallingApplication)

                myProcess.WaitForInputIdle()
                ' The started program's main window is embedded into p and maximised inside it.
                Dim hw As IntPtr = myProcess.MainWindowHandle
                SetParent(hw, p.Handle)
                ShowWindow(hw, SW_MAXIMIZE)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Info")
        End Try

    End Sub


End Module
