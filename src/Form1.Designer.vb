Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ColType = New System.Windows.Forms.ColumnHeader()
        Me.ButtonSerialize = New System.Windows.Forms.Button()
        Me.EventList = New System.Windows.Forms.ListView()
        Me.ColFile = New System.Windows.Forms.ColumnHeader()
        Me.ButtonWatch = New System.Windows.Forms.Button()
        Me.AppStatus = New System.Windows.Forms.StatusBar()
        Me.SuspendLayout()
        '
        'ButtonClear
        '
        Me.ButtonClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonClear.Location = New System.Drawing.Point(8, 273)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(112, 23)
        Me.ButtonClear.TabIndex = 10
        Me.ButtonClear.Text = "Clear"
        '
        'ColType
        '
        Me.ColType.Text = "Event"
        Me.ColType.Width = 154
        '
        'ButtonSerialize
        '
        Me.ButtonSerialize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSerialize.Enabled = False
        Me.ButtonSerialize.Location = New System.Drawing.Point(464, 4)
        Me.ButtonSerialize.Name = "ButtonSerialize"
        Me.ButtonSerialize.Size = New System.Drawing.Size(208, 23)
        Me.ButtonSerialize.TabIndex = 9
        Me.ButtonSerialize.Text = "Call XmlSerializer"
        '
        'EventList
        '
        Me.EventList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EventList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColType, Me.ColFile})
        Me.EventList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventList.FullRowSelect = True
        Me.EventList.GridLines = True
        Me.EventList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.EventList.Location = New System.Drawing.Point(8, 36)
        Me.EventList.MultiSelect = False
        Me.EventList.Name = "EventList"
        Me.EventList.Size = New System.Drawing.Size(664, 229)
        Me.EventList.TabIndex = 8
        Me.EventList.View = System.Windows.Forms.View.Details
        '
        'ColFile
        '
        Me.ColFile.Text = "File Name"
        Me.ColFile.Width = 500
        '
        'ButtonWatch
        '
        Me.ButtonWatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonWatch.Location = New System.Drawing.Point(464, 273)
        Me.ButtonWatch.Name = "ButtonWatch"
        Me.ButtonWatch.Size = New System.Drawing.Size(208, 23)
        Me.ButtonWatch.TabIndex = 7
        Me.ButtonWatch.Text = "Enable File  Watching"
        '
        'AppStatus
        '
        Me.AppStatus.Location = New System.Drawing.Point(0, 303)
        Me.AppStatus.Name = "AppStatus"
        Me.AppStatus.Size = New System.Drawing.Size(680, 22)
        Me.AppStatus.TabIndex = 6
        Me.AppStatus.Text = "Ready to watch"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 325)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButtonClear, Me.ButtonSerialize, Me.EventList, Me.ButtonWatch, Me.AppStatus})
        Me.MinimumSize = New System.Drawing.Size(536, 288)
        Me.Name = "Form1"
        Me.Text = "XML Serialization Notifier"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents AppStatus As System.Windows.Forms.StatusBar
    Friend WithEvents EventList As System.Windows.Forms.ListView
    Friend WithEvents ButtonWatch As System.Windows.Forms.Button
    Friend WithEvents ButtonSerialize As System.Windows.Forms.Button
    Friend WithEvents ColType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents ColFile As System.Windows.Forms.ColumnHeader
End Class
