Partial Public Class Example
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
    Friend WithEvents myComp As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents myDocs As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents shDocs As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Example))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TaskBar1 = New Britevan.Windows.Forms.TaskBar
        Me.fileGroup = New Britevan.Windows.Forms.Objects.TaskBar.Group
        Me.renFolder = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.mvFolder = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.cpFolder = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.shFolder = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.delFolder = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.otherGroup = New Britevan.Windows.Forms.Objects.TaskBar.Group
        Me.aDrive = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.desktop = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.shDocs = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.myDocs = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.myComp = New Britevan.Windows.Forms.Objects.TaskBar.Item
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(240, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(408, 40)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fabrikam TaskBar.Net Example"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(240, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "TaskBar.Net Theme :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {"Blue", "Olive Green", "Silver", "Custom"})
        Me.ComboBox1.Location = New System.Drawing.Point(392, 88)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(192, 21)
        Me.ComboBox1.TabIndex = 3
        Me.ComboBox1.Text = "Blue"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(240, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(392, 32)
        Me.Label3.TabIndex = 4
        '
        'TaskBar1
        '
        Me.TaskBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TaskBar1.Groups.AddRange(New Britevan.Windows.Forms.Objects.TaskBar.Group() {Me.fileGroup, Me.otherGroup})
        Me.TaskBar1.ImageList = Me.ImageList1
        Me.TaskBar1.Name = "TaskBar1"
        Me.TaskBar1.Size = New System.Drawing.Size(200, 469)
        Me.TaskBar1.TabIndex = 5
        '
        'fileGroup
        '
        Me.fileGroup.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.fileGroup.ItemFont = New System.Drawing.Font("Arial", 8.0!)
        Me.fileGroup.ItemHotFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Underline)
        Me.fileGroup.Items.AddRange(New Britevan.Windows.Forms.Objects.TaskBar.Item() {Me.renFolder, Me.mvFolder, Me.cpFolder, Me.shFolder, Me.delFolder})
        Me.fileGroup.Text = "File and Folder Tasks"
        '
        'renFolder
        '
        Me.renFolder.ImageIndex = 0
        Me.renFolder.Text = "Rename this folder"
        '
        'mvFolder
        '
        Me.mvFolder.ImageIndex = 1
        Me.mvFolder.Text = "Move this folder"
        '
        'cpFolder
        '
        Me.cpFolder.ImageIndex = 2
        Me.cpFolder.Text = "Copy this folder"
        '
        'shFolder
        '
        Me.shFolder.ImageIndex = 3
        Me.shFolder.Text = "Share this folder"
        '
        'delFolder
        '
        Me.delFolder.ImageIndex = 4
        Me.delFolder.Text = "Delete this folder"
        '
        'otherGroup
        '
        Me.otherGroup.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.otherGroup.ItemFont = New System.Drawing.Font("Arial", 8.0!)
        Me.otherGroup.ItemHotFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Underline)
        Me.otherGroup.Items.AddRange(New Britevan.Windows.Forms.Objects.TaskBar.Item() {Me.aDrive, Me.desktop, Me.shDocs, Me.myDocs, Me.myComp})
        Me.otherGroup.Text = "Other Tasks"
        '
        'aDrive
        '
        Me.aDrive.ImageIndex = 5
        Me.aDrive.Text = "Floppy Drive (A:)"
        '
        'desktop
        '
        Me.desktop.ImageIndex = 6
        Me.desktop.Text = "Desktop"
        '
        'shDocs
        '
        Me.shDocs.ImageIndex = 7
        Me.shDocs.Text = "Share Documents"
        '
        'myDocs
        '
        Me.myDocs.ImageIndex = 8
        Me.myDocs.Text = "My Documents"
        '
        'myComp
        '
        Me.myComp.ImageIndex = 9
        Me.myComp.Text = "My Computer"
        '
        'Example
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 469)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TaskBar1, Me.Label3, Me.ComboBox1, Me.Label2, Me.Label1})
        Me.Name = "Example"
        Me.Text = "TaskBar.Net Example"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TaskBar1 As Britevan.Windows.Forms.TaskBar
    Friend WithEvents aDrive As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents desktop As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents fileGroup As Britevan.Windows.Forms.Objects.TaskBar.Group
    Friend WithEvents otherGroup As Britevan.Windows.Forms.Objects.TaskBar.Group
    Friend WithEvents renFolder As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents mvFolder As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents cpFolder As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents shFolder As Britevan.Windows.Forms.Objects.TaskBar.Item
    Friend WithEvents delFolder As Britevan.Windows.Forms.Objects.TaskBar.Item

End Class
