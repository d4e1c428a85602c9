Imports System.IO
Imports System.Environment
Imports System.Xml.Serialization

' Represents the employee to serialize
Public Class Employee
	Public ID As Integer
	Public FirstName As String
	Public LastName As String
End Class

Public Class Form1

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

#End Region

#Region " Helper definitions "
	Dim m_tempPath As String
	Dim m_fxPath As String
	Dim m_tempPathWatcher As FileSystemWatcher
	Dim m_fxPathWatcher As FileSystemWatcher

	Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' System temporary directory -- Watch for C#/IL source code
		m_tempPath = System.IO.Path.GetTempPath()
		m_tempPathWatcher = New FileSystemWatcher(m_tempPath, "*.*")
		m_tempPathWatcher.IncludeSubdirectories = True
		' Only name changes are reported, so Created and Deleted fire but content writes do not.
		m_tempPathWatcher.NotifyFilter = NotifyFilters.FileName
		' Events are raised on the form's thread, so rows from both watchers never race on the list.
		m_tempPathWatcher.SynchronizingObject = Me
		AddHandler m_tempPathWatcher.Created, AddressOf FileCreated
		AddHandler m_tempPathWatcher.Deleted, AddressOf FileDeleted

		' System .NET Framework directory -- Watch for FX updates
		m_fxPath = Environment.SystemDirectory
		If m_fxPath = "" Then
			' No system directory (Mono on Linux): the runtime's own folder holds the framework.
			m_fxPath = System.Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory()
		Else
			' From SystemDirectory, drop the last folder, append the framework folder, then drop the
			' revision. For example, C:\Windows\System32 with version 4.0.30319.42000 becomes
			' C:\Windows\microsoft.net\framework\v4.0.30319.
			Dim index As Integer = m_fxPath.LastIndexOf("\")
			m_fxPath = m_fxPath.Substring(0, index) + "\microsoft.net\framework\v"
			m_fxPath += Environment.Version.ToString()
			index = m_fxPath.LastIndexOf(".")
			m_fxPath = m_fxPath.Substring(0, index)
		End If

		m_fxPathWatcher = New FileSystemWatcher(m_fxPath, "*.exe")
		m_fxPathWatcher.IncludeSubdirectories = True
		' Only last-access updates are reported, so Changed here means an .exe was accessed.
		m_fxPathWatcher.NotifyFilter = NotifyFilters.LastAccess
		m_fxPathWatcher.SynchronizingObject = Me
		AddHandler m_fxPathWatcher.Changed, AddressOf FileChanged
	End Sub

	' The Temporary Files handler
	Private Sub FileCreated(sender As Object, e As FileSystemEventArgs)
		' Lowercasing first lets ".CS" or ".DLL" match.
		Dim ext As String = System.IO.Path.GetExtension(e.FullPath.ToLower())
		' Watch for IL/C# files
		If ext = ".cs" Or ext = ".dll" Then
			TraceEvent(e, Color.White)
		End If
	End Sub

	Private Sub FileDeleted(sender As Object, e As FileSystemEventArgs)
		Dim ext As String = System.IO.Path.GetExtension(e.FullPath.ToLower())
		' Watch for IL/C# deletions
		If ext = ".cs" Or ext = ".dll" Then
			TraceEvent(e, Color.Bisque)
		End If
	End Sub

	Private Sub FileChanged(sender As Object, e As FileSystemEventArgs)
		TraceEvent(e, Color.AliceBlue)
	End Sub

	Private Sub TraceEvent(e As FileSystemEventArgs, bkColor As Color)
		Dim changeType As String = e.ChangeType.ToString()
		' Changed comes only from the framework watcher's LastAccess filter, so it is shown as an
		' access.
		If e.ChangeType = WatcherChangeTypes.Changed Then
			changeType = "Accessed"
		End If
		Dim item As ListViewItem = EventList.Items.Add(changeType)
		item.BackColor = bkColor
		item.SubItems.Add(e.FullPath.ToLower())
	End Sub

#End Region ' Helper definitions

#Region " Control Logic "

	Private Sub ButtonWatch_Click(sender As Object, e As EventArgs) Handles ButtonWatch.Click
		' Both watchers are always switched together, so the temp watcher's state stands for both.
		If Not m_tempPathWatcher.EnableRaisingEvents Then
			ButtonWatch.Text = "Cancel File Watching"
			m_tempPathWatcher.EnableRaisingEvents = True
			m_fxPathWatcher.EnableRaisingEvents = True
			AppStatus.Text = "Watching on path " + m_tempPath.ToLower() & "..."
		Else
			ButtonWatch.Text = "Enable File Watching"
			m_tempPathWatcher.EnableRaisingEvents = False
			m_fxPathWatcher.EnableRaisingEvents = False
			AppStatus.Text = "Ready to watch"
		End If
		' Serializing is only offered while watching, so its file events are caught.
		ButtonSerialize.Enabled = m_tempPathWatcher.EnableRaisingEvents
	End Sub

	Private Sub ButtonSerialize_Click(sender As Object, e As EventArgs) Handles ButtonSerialize.Click
		' An instance of the class to serialize
		Dim emp As New Employee()
		emp.ID = 1
		emp.FirstName = "Jane"
		emp.LastName = "Doe"

		' An XmlSerializer object designed to work just with Employee
		Dim xmlSer As New XmlSerializer(GetType(Employee))
		' The window has no place for the XML: the file events are the result.
		xmlSer.Serialize(New StringWriter(), emp)
	End Sub

	Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
		EventList.Items.Clear()
	End Sub

#End Region ' Control logic

End Class
