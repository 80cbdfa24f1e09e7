' Helpers that open help for the running forms: pdfNamedDest and pdfHlp look up a registered
' program through two HKEY_CLASSES_ROOT reads, strip its command string down to a program path,
' kill running processes of that program's name and start it with a help file and a jump target as
' arguments. When no usable registration is found, they show a notice and hand the file to
' OpenDocument, which uses the shell. sbOnKeyUp is the keyboard entry point: on F1 it finds the
' focused control, first through the fixed lists in OpenFixedHelpForControl, then by control type,
' and builds a destination from form and control names or, through TabHelpDestination, from the
' selected tab. showFilm uses the same registry pattern to find a player for a file under the
' startup folder.
Imports Microsoft.Win32
Imports System.IO

Public Class Hilfe
    '' ruft Hilfe mit dem Alias auf.

    Public Const gCnstPthVorSupp As String = "\Vorlagen\Support"

    ''neue Methode (mit benannten Sprungetiketten)
    ''--> wird von allen Hilfeaufrufen/sbOnKeyUp(...) aufgerufen.
    Public Shared Sub pdfNamedDest(ByVal nDest As String, Optional ByVal pdfNameKomp As String = "")
        Dim lvName, lvNamePfad, strHelpFN As String
        Dim p As New System.Diagnostics.Process
        Dim blAdb As Boolean = False
        lvName = ""
        strHelpFN = ""
        lvNamePfad = ""
        ' An empty pdfNameKomp selects the default help file under the startup folder; any other
        ' value is used as the full file path.
        If pdfNameKomp = "" Then
            lvNamePfad = Application.StartupPath + u.me(27251)
        Else
            lvNamePfad = pdfNameKomp
        End If
        ' An empty destination stops here with a message, before any registry access or process is
        ' killed.
        If nDest = "" Then
            MsgBox(u.me(27218))
            Exit Sub
        End If
        Try
            ' A failed registry read counts the same as an empty result, so the code falls back to
            ' the shell instead of throwing.
            lvName = CType(clsRegistry.GetValue(Microsoft.Win32.RegistryHive.ClassesRoot, u.me(25991), "", False), String)
        Catch ex As Exception
            lvName = ""
        End Try
        If lvName <> "" Then blAdb = True
        If blAdb Then
            ' The class name found above is the base of a second key; its default value is a
            ' command line, which must be non-empty and contain a marker string to be used.
            strHelpFN = CType(clsRegistry.GetValue(Microsoft.Win32.RegistryHive.ClassesRoot, lvName + u.me(25984), "", True), String)
            If String.Equals(strHelpFN, "") Or (Not strHelpFN.Contains(u.me(26012))) Then blAdb = False
        End If
        If Not blAdb Then GoTo HinwAdbGibtsNich
        ' Removing the marker text and trimming leaves the program path, which becomes
        ' StartInfo.FileName below.
        strHelpFN = Replace(strHelpFN, u.me(26086), "")
        strHelpFN = Trim(strHelpFN)
        Application.DoEvents()
        'exe prozess kill
        Dim ifnd As Integer = strHelpFN.LastIndexOf(u.me(16085))
        ' Mid is 1-based while LastIndexOf is 0-based, so the name starts just after the last
        ' separator and the last five characters are dropped; e.g. length 20 with separator at
        ' index 9 gives indices 10 to 14.
        Dim shelpanw As String = Mid(strHelpFN, ifnd + 2, Len(strHelpFN) - (ifnd + 6))
        ' Running instances of that program are killed so the start below opens a fresh process
        ' that receives the new arguments; a failed kill is only logged and the loop goes on.
        For Each p2kill In Process.GetProcessesByName(shelpanw)
            Try
                p2kill.Kill()
            Catch excp As Exception
                clsJvErr.jvErr(excp, True, u.me(26083) + shelpanw, "", Not Debugger.IsAttached, u.me(14835))
            End Try
        Next
        ' Under a debugger or when gCnstBeta is set, the destination is copied to the clipboard
        ' and shown, and Cancel aborts before anything starts; the literal selector runs branch 1,
        ' while 2 would display the resolved program, file, destination and class.
        If Debugger.IsAttached Or gCnstBeta Then
            Select Case 1 '1=Copy, 2=Adobe
                Case 1
                    My.Computer.Clipboard.SetText(nDest)
                    If (MsgBox(u.me(26104) + nDest, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then Exit Sub
                Case 2
                    If (MsgBox(u.me(26065) + strHelpFN + u.me(25892) + lvNamePfad + u.me(25898) + nDest + u.me(25907) + lvName, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel) Then Exit Sub
                Case Else
            End Select
        End If
        p.StartInfo.FileName = strHelpFN
        ' The argument string wraps the destination and the file path between fixed fragments.
        p.StartInfo.Arguments = u.me(25866) + nDest + u.me(25885) + lvNamePfad + u.me(8575)
        GoTo hlp1
' Fallback: the file is opened by the shell without a jump target.
HinwAdbGibtsNich:
        MsgBox(u.me(25965), MsgBoxStyle.Information, u.me(14732))
        OpenDocument(lvNamePfad)
        GoTo HilfeEnde
hlp1:
        ' Shell starts the program without arguments and does not wait; p.Start below then starts
        ' it with the destination arguments.
        Shell(strHelpFN, AppWinStyle.NormalFocus, False, -1)
        Try ''November 2011: Acrobat Reader liefert Acrobat Reader 8 bei Call p.Start einen Fehler und verhindert das Starten
            ' A start failure is logged with program, file and registry values instead of being
            ' rethrown to the caller.
            p.Start()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True _
                  , u.me(26065) + shelpanw + u.me(25892) + lvNamePfad + u.me(25881) + lvName + u.me(25955) + strHelpFN, "", False, u.me(14835))
        End Try
HilfeEnde:
    End Sub

    ''alte Methode, immer kompletten PDFAdba übergeben, wird heute kaum mehr aufgerufen, 01.08.2016
    Public Shared Sub pdfHlp(ByVal srcScr As String)
        ' Older entry point: the same lookup, kill and start steps, but the caller passes a
        ' prepared argument fragment, there is no debug prompt and no extra Shell call.
        Dim lvName, strHelpFN As String
        lvName = ""
        strHelpFN = ""
        Dim lvNamePfad As String = Application.StartupPath + u.me(27251)
        Dim p As New System.Diagnostics.Process
        Dim blAdb As Boolean = False
        If srcScr = "" Then
            MsgBox(u.me(25661))
            Exit Sub
        End If
        ' Two substrings are removed from the caller's fragment before it is placed between fixed
        ' argument parts.
        srcScr = Replace(srcScr, u.me(8575), "")
        srcScr = Replace(srcScr, u.me(11401), "") '.acrobat.5 -> para 2 additional seems not to work with Reader
        Try
            lvName = CType(clsRegistry.GetValue(Microsoft.Win32.RegistryHive.ClassesRoot, u.me(25991), "", False), String)
        Catch ex As Exception
            lvName = ""
        End Try
        If lvName <> "" Then blAdb = True
        If blAdb Then
            strHelpFN = CType(clsRegistry.GetValue(Microsoft.Win32.RegistryHive.ClassesRoot, lvName + u.me(25984), "", True), String)
            If String.Equals(strHelpFN, "") Or (Not strHelpFN.Contains(u.me(26012))) Then blAdb = False
        End If
        If Not blAdb Then GoTo HinwAdbGibtsNich
        strHelpFN = Replace(strHelpFN, u.me(26086), "")
        strHelpFN = Trim(strHelpFN)
        Application.DoEvents()
        'exe prozess kill
        Dim ifnd As Integer = strHelpFN.LastIndexOf(u.me(16085))
        Dim shelpanw As String = Mid(strHelpFN, ifnd + 2, Len(strHelpFN) - (ifnd + 6))
        For Each p2kill In Process.GetProcessesByName(shelpanw)
            Try
                p2kill.Kill()
            Catch excp As Exception
                clsJvErr.jvErr(excp, True, u.me(26083) + shelpanw, "", Not Debugger.IsAttached, u.me(14835))
            End Try
        Next
        p.StartInfo.FileName = strHelpFN
        p.StartInfo.Arguments = u.me(25702) + srcScr + u.me(25706) + lvNamePfad
        GoTo hlp1
HinwAdbGibtsNich:
        MsgBox(u.me(25705), MsgBoxStyle.Information, u.me(14732))
        OpenDocument(lvNamePfad)
        GoTo HilfeEnde
hlp1:
        Try ''November 2011: Acrobat Reader liefert Acrobat Reader 8 bei Call p.Start einen Fehler und verhindert das Starten
            p.Start()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try
HilfeEnde:
    End Sub

    ''' <summary>
    ''' Opens any file through the shell with a fixed verb; it returns True when the start call
    ''' succeeds, and on failure logs the file name and returns False.
    ''' </summary>
    Public Shared Function OpenDocument( _
                            ByVal Filename As String) As Boolean
        Try
            Process.Start(New ProcessStartInfo With _
                          {.FileName = Filename, _
                           .Verb = u.me(26418)})
            Return True
        Catch exExp As Exception
            clsJvErr.jvErr(exExp, True, Filename, "", False, u.me(14835))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the control's name against one of three separator-split name lists chosen by its
    ''' exact type and, on a match, opens one fixed destination; it returns whether a match was
    ''' found and False on any exception.
    ''' </summary>
    Private Shared Function OpenFixedHelpForControl(ByRef e As Control) As Boolean
        Dim lvBtnArr, lvTbxArr, lvAlleArr As String
        Dim i As Integer
        Dim blHelp As Boolean = False
        lvBtnArr = u.me(26377)
        lvTbxArr = u.me(26442)
        lvAlleArr = u.me(26431)
        Try
            Dim arrHlfpBtn() As String = Split(lvBtnArr, u.me(14415))
            Dim arrHlfpTbx() As String = Split(lvTbxArr, u.me(14415))
            Dim arrHelpAlles() As String = Split(lvAlleArr, u.me(14415))
            ' Type objects are compared for equality, so a subclass of Button or TextBox falls to
            ' Case Else and is checked against the general list.
            Select Case e.GetType
                Case GetType(Button)
                    For i = 0 To UBound(arrHlfpBtn)
                        If arrHlfpBtn(i) = e.Name.ToString() Then
                            blHelp = True
                        End If
                    Next
                Case GetType(TextBox)
                    If blHelp = False Then
                        For i = 0 To UBound(arrHlfpTbx)
                            If arrHlfpTbx(i) = e.Name.ToString() Then
                                blHelp = True
                            End If
                        Next
                    End If
                Case Else
                    If blHelp = False Then
                        For i = 0 To UBound(arrHelpAlles)
                            If arrHelpAlles(i) = e.Name.ToString() Then
                                blHelp = True
                            End If
                        Next
                    End If
            End Select
            If blHelp Then
                pdfNamedDest(u.me(26138))
            End If
        Catch ex As Exception
            OpenFixedHelpForControl = False
            Exit Function
        End Try
        OpenFixedHelpForControl = blHelp
    End Function

    ''' <summary>
    ''' Walks a control collection recursively; for the focused control, F1 opens help and Escape
    ''' closes the form, and nmdDst is a separator-joined list of button names that get their own
    ''' help.
    ''' </summary>
    Public Shared Sub sbOnKeyUp(ByVal ctrls As System.Windows.Forms.Control.ControlCollection, _
                                ByVal e As System.Windows.Forms.KeyEventArgs, ByVal frm As System.Windows.Forms.Form, Optional ByVal nmdDst As String = "")
        Dim ctl As Control
        Dim blBtnHelp As Boolean = False
        Dim lvArrPdfHlp() As String
        Dim i As Integer
        Try
            ' An empty nmdDst still splits into a one-element array.
            lvArrPdfHlp = Split(nmdDst, u.me(14415))
            For Each ctl In ctrls
                If ctl.Focused Then
                    If e.KeyCode = Keys.F1 Then
                        ' Fixed help lists win; type-based destinations are tried only when no
                        ' list entry matched.
                        blBtnHelp = OpenFixedHelpForControl(ctl)
                        If Not blBtnHelp Then
                            Select Case ctl.GetType
                                Case GetType(Button)
                                    ' Buttons are handled only when the list has at least two
                                    ' entries, e.g. "a" gives upper bound 0 and is skipped, while
                                    ' a list with one separator gives 1.
                                    If UBound(lvArrPdfHlp) > 0 Then
                                        For i = 0 To UBound(lvArrPdfHlp)
                                            If lvArrPdfHlp(i) = ctl.Name.ToString() Then
                                                ' The first letter of the control name is
                                                ' upper-cased, e.g. a button named "btnSave" gives
                                                ' "BtnSave", appended to the form name; an empty
                                                ' name throws and is logged by the outer handler.
                                                Dim cntnParse As String = UCase(ctl.Name.ToString().Substring(0, 1)) _
                                                    + ctl.Name.ToString().Substring(1, Len(ctl.Name.ToString()) - 1)
                                                ' Two specific button captions map to fixed
                                                ' destination suffixes instead of the control name.
                                                Select Case ctl.Text
                                                    Case u.me(26219) ''cButton-->forward zu clickSub
                                                        pdfNamedDest(frm.Name.ToString() + u.me(26188))
                                                    Case u.me(26237) ''cancelButton -->allg. click
                                                        pdfNamedDest(frm.Name.ToString() + u.me(26185))
                                                    Case Else
                                                        pdfNamedDest(frm.Name.ToString() + cntnParse)
                                                End Select
                                                blBtnHelp = True
                                            End If
                                        Next
                                    End If
                                ' Text boxes, combo boxes and tree views always jump to form name
                                ' plus control name.
                                Case GetType(TextBox)
                                    pdfNamedDest(frm.Name.ToString() + ctl.Name)
                                    blBtnHelp = True
                                Case GetType(ComboBox)
                                    pdfNamedDest(frm.Name.ToString() + ctl.Name)
                                    blBtnHelp = True
                                Case GetType(TreeView)
                                    pdfNamedDest(frm.Name.ToString() + ctl.Name)
                                    blBtnHelp = True
                                ' An exact UserControl opens nothing and leaves the flag False, so
                                ' its child controls are searched next.
                                Case GetType(UserControl)
                                Case Else
                                    ' Controls whose name starts with a given prefix share one
                                    ' form-level destination; all others use the enclosing tab
                                    ' page.
                                    If ctl.Name.StartsWith(u.me(26202)) Then
                                        pdfNamedDest(frm.Name.ToString() + u.me(24996))
                                    Else
                                        pdfNamedDest(TabHelpDestination(frm, ctl))
                                    End If
                                    blBtnHelp = True
                            End Select
                        End If
                    ElseIf e.KeyCode = Keys.Escape Then
                        ' One form, matched by name, is never closed by Escape; the flag is set
                        ' either way so the search stops descending.
                        If frm.Name <> u.me(25015) Then frm.Close()
                        blBtnHelp = True
                    End If
                End If
                ' The flag is not reset per control, so once a key was handled, later controls in
                ' this collection are not searched.
                If Not blBtnHelp Then
                    sbOnKeyUp(ctl.Controls, e, frm, nmdDst)
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form name plus the selected tab's name for the nearest TabControl above the
    ''' control, or a fixed default when none is found.
    ''' </summary>
    Private Shared Function TabHelpDestination(e As Form, o As Control) As String
        Dim lv As String = u.me(25023)
        Dim ctlh As Control = o
        Dim hlp As String = lv
        ' The walk starts at the control itself and climbs through Parent until a TabControl or
        ' the top is reached.
        While ctlh IsNot Nothing
            If TypeOf ctlh Is TabControl Then
                hlp = e.Name.ToString + (CType(ctlh, TabControl).SelectedTab.Name.ToString)
                Exit While
            Else
                ctlh = ctlh.Parent
            End If
        End While
        ' With a debugger attached, the chosen destination is written to the console for checking.
        If Debugger.IsAttached Then
            Console.WriteLine(u.me(24961) + hlp)
        End If
        TabHelpDestination = hlp
    End Function

    'Film anschauen
    Public Shared Sub showFilm(ByVal filmTitle As String)
        Dim lvName, strHelpFN, procName, lvPath As String
        Dim strFilmPfad As String
        ' An empty title returns at once; otherwise the file path is startup folder, fixed folder
        ' part, title and fixed suffix.
        If filmTitle = "" Then Exit Sub
        lvName = ""
        strHelpFN = ""
        lvPath = ""
        strFilmPfad = Application.StartupPath + u.me(24978) + filmTitle + u.me(25059)
        Try
            If Not File.Exists(strFilmPfad) Then
                MsgBox(u.me(25068))
                Exit Sub
            End If
            Try
                ' The same string used as the file suffix is looked up as a ClassesRoot key; its
                ' value names the class whose command key is read next.
                strHelpFN = CType(clsRegistry.GetValue(Microsoft.Win32.RegistryHive.ClassesRoot, u.me(25059), "", False), String)
            Catch ex As Exception
                strHelpFN = ""
            End Try
            If String.Equals(strHelpFN, "") Then
                MsgBox(u.me(25045), MsgBoxStyle.Information, u.me(14732))
                Exit Sub
            End If
            lvName = CType(clsRegistry.GetValue(Microsoft.Win32.RegistryHive.ClassesRoot, strHelpFN + u.me(25984), "", True), String)
            If String.Equals(lvName, "") Then
                MsgBox(u.me(24930), MsgBoxStyle.Information, u.me(14732))
                Exit Sub
            End If
            ' Keeps the first LastIndexOf+3 characters, e.g. a match at index 10 keeps indices 0
            ' to 12, and the next step drops the first character.
            lvName = Mid(lvName, 1, lvName.LastIndexOf(u.me(24923)) + 3)
            lvName = Mid(lvName, 2, lvName.Length)
            lvName = Trim(lvName)
            Application.DoEvents()
            Dim ifnd As Integer = lvName.LastIndexOf(u.me(16085))

            Dim efnd As Integer = lvName.LastIndexOf(u.me(24923))
            ' Takes the text between the last separator and the last occurrence of the end marker,
            ' e.g. separator at 5 and marker at 12 gives indices 6 to 11.
            procName = Mid(lvName, ifnd + 2, efnd - ifnd - 1)
            ' Kills are not wrapped individually here; a failed kill leaves through the outer
            ' handler, so the player is not started.
            For Each p2kill In Process.GetProcessesByName(procName)
                p2kill.Kill()
            Next
            Dim p As New System.Diagnostics.Process
            p.StartInfo.FileName = lvName
            ' The film path is appended to a fixed argument prefix.
            p.StartInfo.Arguments = u.me(14908) + strFilmPfad
            Try
                p.Start()
            Catch ex As Exception
                clsJvErr.jvErr(ex, True _
                      , u.me(26065) + procName + u.me(25892) + lvPath + u.me(25881) + strHelpFN + u.me(25955) + lvName, "", False, u.me(14835))
            End Try
        Catch ex As Exception
            ' Any other failure, such as a missing command value or a failed kill, is logged and
            ' the method returns without starting the player.
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try
    End Sub

End Class
