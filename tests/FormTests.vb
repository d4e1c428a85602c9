' Drives the window the program starts with, as a user does: clicks its buttons and waits for the
' rows that the watchers add as their events arrive.
Public Class FormTests
	Implements IDisposable

	''' <summary>
	''' The form that My.MyApplication builds at start, so each test sees it with the same setup as
	''' a real run.
	''' </summary>
	Private ReadOnly f As Form
	''' <summary>
	''' GetTempPath ends with a separator, and the tests compare it lower-cased because the form
	''' shows the status and row paths in lower case.
	''' </summary>
	Private ReadOnly tempPath As String = Path.GetTempPath()

	Public Sub New()
		' The main form as My.MyApplication creates it at start
		Dim app As Type = GetType(Form1).Assembly.GetType("My.MyApplication")
		' Passing True allows a non-public constructor.
		Dim started As Object = Activator.CreateInstance(app, True)
		Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
		' OnCreateMainForm is what assigns MainForm, so it must run before the property is read on
		' the next line.
		app.GetMethod("OnCreateMainForm", flags).Invoke(started, Nothing)
		f = app.GetProperty("MainForm", flags).GetValue(started)
		' Using a control off the form's thread throws, so a row added from a pool thread fails.
		Control.CheckForIllegalCrossThreadCalls = True
		' The form is shown so that clicks and list updates run against a live window, as at
		' start.
		f.Show()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		' Stop the watchers before the form goes, so no row is added to a disposed list.
		If f.Controls("ButtonSerialize").Enabled Then Click("ButtonWatch")
		f.Dispose()
	End Sub

	Private Sub Click(name As String)
		' Controls(name) gives Nothing for an unknown name, so a mistyped name fails here with a
		' null reference.
		CType(f.Controls(name), Button).PerformClick()
	End Sub

	Private ReadOnly Property Rows As ListView.ListViewItemCollection
		Get
			Return CType(f.Controls("EventList"), ListView).Items
		End Get
	End Property

	' The first row with this event whose path passes the test, waiting up to ten seconds for it
	Private Function WaitForRow(changeType As String, isPath As Func(Of String, Boolean)) As ListViewItem
		Dim deadline As DateTime = DateTime.Now.AddSeconds(10)
		Do
			' This thread owns the form, so pumping messages here lets rows that the watchers hand
			' to the form's thread be added while the test waits.
			Application.DoEvents()
			For Each item As ListViewItem In Rows
				' Text is the Event column and SubItems(1) is the File Name column.
				If item.Text = changeType AndAlso isPath(item.SubItems(1).Text) Then Return item
			Next
			Threading.Thread.Sleep(20)
		Loop While DateTime.Now < deadline
		' Returns Nothing on timeout, so the caller's Assert.NotNull reports the missing row.
		Return Nothing
	End Function

	<Fact>
	Public Sub StartShowsTheEmptyListReadyToWatch()
		Assert.Equal("XML Serialization Notifier", f.Text)
		Dim list As ListView = f.Controls("EventList")
		Assert.Equal({"Event", "File Name"}, list.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
		Assert.Equal(0, list.Items.Count)
		Assert.Equal("Ready to watch", f.Controls("AppStatus").Text)
		' The serializer stays disabled until watching starts.
		Assert.False(f.Controls("ButtonSerialize").Enabled)
	End Sub

	<Fact>
	Public Sub WatchButtonTogglesWatchingAndSerializer()
		Click("ButtonWatch")
		Assert.Equal("Cancel File Watching", f.Controls("ButtonWatch").Text)
		Assert.Equal("Watching on path " & tempPath.ToLower() & "...", f.Controls("AppStatus").Text)
		Assert.True(f.Controls("ButtonSerialize").Enabled)

		Click("ButtonWatch")
		Assert.Equal("Enable File Watching", f.Controls("ButtonWatch").Text)
		Assert.Equal("Ready to watch", f.Controls("AppStatus").Text)
		Assert.False(f.Controls("ButtonSerialize").Enabled)
	End Sub

	<Fact>
	Public Sub TempFolderListsSourceAndAssemblyFilesOnly()
		' A fresh subfolder of the temp path, named by a GUID, keeps runs apart; the assertions
		' below expect events from inside it to be listed.
		Dim folder As String = Path.Combine(tempPath, "notifier-" & Guid.NewGuid().ToString("N"))
		Directory.CreateDirectory(folder)
		Try
			Click("ButtonWatch")
			' The upper-case .CS extension checks that source files are matched regardless of
			' case.
			Dim source As String = Path.Combine(folder, "Employee.CS")
			Dim other As String = Path.Combine(folder, "notes.txt")
			Dim assembly As String = Path.Combine(folder, "Employee.dll")
			File.WriteAllText(source, "")
			File.WriteAllText(other, "")
			File.WriteAllText(assembly, "")
			File.Delete(source)

			Dim created As ListViewItem = WaitForRow("Created", Function(p) p = source.ToLower())
			Assert.NotNull(created)
			' Each event has its own row colour: White for Created, Bisque for Deleted and
			' AliceBlue for Accessed.
			Assert.Equal(Color.White, created.BackColor)
			Assert.NotNull(WaitForRow("Created", Function(p) p = assembly.ToLower()))
			Dim deleted As ListViewItem = WaitForRow("Deleted", Function(p) p = source.ToLower())
			Assert.NotNull(deleted)
			Assert.Equal(Color.Bisque, deleted.BackColor)
			' This check runs only after the other rows have arrived, which gives a .txt row time
			' to appear if it were listed.
			Assert.DoesNotContain(Rows.Cast(Of ListViewItem), Function(item) item.SubItems(1).Text.EndsWith(".txt"))
		Finally
			Directory.Delete(folder, True)
		End Try
	End Sub

	<Fact>
	Public Sub FrameworkFolderListsAnExeBeingRead()
		' Takes the first .exe in the runtime folder; indexing throws if that folder has none.
		Dim exe As String = Directory.GetFiles(Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory(), "*.exe")(0)
		Click("ButtonWatch")
		File.ReadAllBytes(exe)

		Dim accessed As ListViewItem = WaitForRow("Accessed", Function(p) p = exe.ToLower())
		Assert.NotNull(accessed)
		Assert.Equal(Color.AliceBlue, accessed.BackColor)
	End Sub

	<Fact>
	Public Sub CallXmlSerializerListsTheGeneratedSourceAndAssembly()
		Click("ButtonWatch")
		Click("ButtonSerialize")

		For Each ext As String In {".cs", ".dll"}
			For Each changeType As String In {"Created", "Deleted"}
				' The generated file names are not known in advance, so each row is matched by the
				' temp-path prefix and the extension.
				Assert.NotNull(WaitForRow(changeType, Function(p) p.StartsWith(tempPath.ToLower()) AndAlso p.EndsWith(ext)))
			Next
		Next
	End Sub

	<Fact>
	Public Sub ClearEmptiesTheList()
		' The row is added directly, without watching, so that Clear has something to remove.
		Rows.Add("Created")
		Click("ButtonClear")
		Assert.Equal(0, Rows.Count)
	End Sub

End Class
