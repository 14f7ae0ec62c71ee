<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CacheListForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CacheListForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GC_Symbol = New System.Windows.Forms.DataGridViewImageColumn
        Me.GC_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GC_Title = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GC_Owner = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GC_Difficulty = New System.Windows.Forms.DataGridViewImageColumn
        Me.GC_Terrain = New System.Windows.Forms.DataGridViewImageColumn
        Me.GC_Images = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GC_AttImage = New System.Windows.Forms.DataGridViewImageColumn
        Me.GC_Read = New System.Windows.Forms.DataGridViewImageColumn
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AccessibleDescription = Nothing
        Me.DataGridView1.AccessibleName = Nothing
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.BackgroundImage = Nothing
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GC_Symbol, Me.GC_Name, Me.GC_Title, Me.GC_Owner, Me.GC_Difficulty, Me.GC_Terrain, Me.GC_Images, Me.GC_AttImage, Me.GC_Read})
        Me.DataGridView1.Font = Nothing
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TextBox1
        '
        Me.TextBox1.AccessibleDescription = Nothing
        Me.TextBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.BackgroundImage = Nothing
        Me.TextBox1.Font = Nothing
        Me.TextBox1.Name = "TextBox1"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GC_Symbol
        '
        resources.ApplyResources(Me.GC_Symbol, "GC_Symbol")
        Me.GC_Symbol.Name = "GC_Symbol"
        Me.GC_Symbol.ReadOnly = True
        '
        'GC_Name
        '
        resources.ApplyResources(Me.GC_Name, "GC_Name")
        Me.GC_Name.Name = "GC_Name"
        Me.GC_Name.ReadOnly = True
        Me.GC_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GC_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GC_Title
        '
        resources.ApplyResources(Me.GC_Title, "GC_Title")
        Me.GC_Title.Name = "GC_Title"
        Me.GC_Title.ReadOnly = True
        Me.GC_Title.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GC_Title.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GC_Owner
        '
        resources.ApplyResources(Me.GC_Owner, "GC_Owner")
        Me.GC_Owner.Name = "GC_Owner"
        Me.GC_Owner.ReadOnly = True
        '
        'GC_Difficulty
        '
        resources.ApplyResources(Me.GC_Difficulty, "GC_Difficulty")
        Me.GC_Difficulty.Name = "GC_Difficulty"
        Me.GC_Difficulty.ReadOnly = True
        '
        'GC_Terrain
        '
        resources.ApplyResources(Me.GC_Terrain, "GC_Terrain")
        Me.GC_Terrain.Name = "GC_Terrain"
        Me.GC_Terrain.ReadOnly = True
        '
        'GC_Images
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.GC_Images.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.GC_Images, "GC_Images")
        Me.GC_Images.Name = "GC_Images"
        Me.GC_Images.ReadOnly = True
        '
        'GC_AttImage
        '
        resources.ApplyResources(Me.GC_AttImage, "GC_AttImage")
        Me.GC_AttImage.Name = "GC_AttImage"
        Me.GC_AttImage.ReadOnly = True
        '
        'GC_Read
        '
        resources.ApplyResources(Me.GC_Read, "GC_Read")
        Me.GC_Read.Name = "GC_Read"
        Me.GC_Read.ReadOnly = True
        '
        'CacheListForm
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Name = "CacheListForm"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GC_Symbol As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents GC_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GC_Title As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GC_Owner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GC_Difficulty As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents GC_Terrain As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents GC_Images As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GC_AttImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents GC_Read As System.Windows.Forms.DataGridViewImageColumn
End Class
