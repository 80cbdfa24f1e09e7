Partial Class frmUsrGuiExpert
    Inherits frmParGrand

    Public ViewMode As Integer = 2
    Private ScaledRowHeight As Short = CShort(48.0F * DatabaseUpdater.UiScale)
    Private _isInitialized As Boolean = True
    Private _pageValues As New SortedList(Of String, String)
    Private _currentKey As String = ""
    Private _enableNext As Boolean = True
    Private _enablePrevious As Boolean = True
    Private _changeTracking As Boolean = False
    Private _indexByNumber As New SortedList(Of Integer, Integer)
    Private _changedByUser As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private _components As System.ComponentModel.IContainer

End Class
