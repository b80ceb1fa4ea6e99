Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents AxRegistryAx1 As AxRegistryLib.AxRegistryAx
    Friend WithEvents TextBoxKey As System.Windows.Forms.TextBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents ButtonQuit As System.Windows.Forms.Button
    Friend WithEvents ButtonSetMString As System.Windows.Forms.Button
    Friend WithEvents ButtonSetEString As System.Windows.Forms.Button
    Friend WithEvents ButtonCreate As System.Windows.Forms.Button
    Friend WithEvents ButtonGetInt As System.Windows.Forms.Button
    Friend WithEvents ButtonDeleteKey As System.Windows.Forms.Button
    Friend WithEvents TextBoxLog As System.Windows.Forms.TextBox
    Friend WithEvents ButtonEnumSub As System.Windows.Forms.Button
    Friend WithEvents ButtonDeleteValue As System.Windows.Forms.Button
    Friend WithEvents ButtonEnumValues As System.Windows.Forms.Button
    Friend WithEvents ButtonSetBool As System.Windows.Forms.Button
    Friend WithEvents ButtonGetString As System.Windows.Forms.Button
    Friend WithEvents ButtonGetBool As System.Windows.Forms.Button
    Friend WithEvents TextBoxData As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxName As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonSetData As System.Windows.Forms.Button
    Friend WithEvents ButtonSetString As System.Windows.Forms.Button
    Friend WithEvents ButtonSetInt As System.Windows.Forms.Button
    Friend WithEvents ButtonGetData As System.Windows.Forms.Button
    Friend WithEvents ButtonGetMString As System.Windows.Forms.Button
    Friend WithEvents ButtonGetEString As System.Windows.Forms.Button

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.AxRegistryAx1 = New AxRegistryLib.AxRegistryAx
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ButtonClear = New System.Windows.Forms.Button
        Me.ButtonQuit = New System.Windows.Forms.Button
        Me.ComboBoxName = New System.Windows.Forms.ComboBox
        Me.ButtonSetData = New System.Windows.Forms.Button
        Me.ButtonSetString = New System.Windows.Forms.Button
        Me.ButtonSetInt = New System.Windows.Forms.Button
        Me.ButtonGetData = New System.Windows.Forms.Button
        Me.ButtonGetMString = New System.Windows.Forms.Button
        Me.ButtonGetEString = New System.Windows.Forms.Button
        Me.TextBoxKey = New System.Windows.Forms.TextBox
        Me.LabelName = New System.Windows.Forms.Label
        Me.ButtonGetString = New System.Windows.Forms.Button
        Me.ButtonGetBool = New System.Windows.Forms.Button
        Me.TextBoxData = New System.Windows.Forms.TextBox
        Me.ButtonSetBool = New System.Windows.Forms.Button
        Me.ButtonEnumValues = New System.Windows.Forms.Button
        Me.ButtonEnumSub = New System.Windows.Forms.Button
        Me.ButtonDeleteKey = New System.Windows.Forms.Button
        Me.ButtonCreate = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ButtonGetInt = New System.Windows.Forms.Button
        Me.ButtonSetMString = New System.Windows.Forms.Button
        Me.ButtonSetEString = New System.Windows.Forms.Button
        Me.ButtonDeleteValue = New System.Windows.Forms.Button
        Me.TextBoxLog = New System.Windows.Forms.TextBox
        CType(Me.AxRegistryAx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AxRegistryAx1
        '
        Me.AxRegistryAx1.Location = New System.Drawing.Point(440, 0)
        Me.AxRegistryAx1.Name = "AxRegistryAx1"
        Me.AxRegistryAx1.Size = New System.Drawing.Size(28, 28)
        Me.AxRegistryAx1.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 56)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(8, 168)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(76, 28)
        Me.ButtonClear.TabIndex = 21
        Me.ButtonClear.Text = "Clear log"
        '
        'ButtonQuit
        '
        Me.ButtonQuit.Location = New System.Drawing.Point(168, 8)
        Me.ButtonQuit.Name = "ButtonQuit"
        Me.ButtonQuit.Size = New System.Drawing.Size(64, 28)
        Me.ButtonQuit.TabIndex = 20
        Me.ButtonQuit.Text = "Quit"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 609)
        Me.Controls.Add(Me.ButtonDeleteValue)
        Me.Controls.Add(Me.ButtonEnumValues)
        Me.Controls.Add(Me.ButtonSetBool)
        Me.Controls.Add(Me.TextBoxData)
        Me.Controls.Add(Me.ButtonGetBool)
        Me.Controls.Add(Me.ButtonGetString)
        Me.Controls.Add(Me.ButtonEnumSub)
        Me.Controls.Add(Me.TextBoxKey)
        Me.Controls.Add(Me.TextBoxLog)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.ButtonClear)
        Me.Controls.Add(Me.ButtonQuit)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonDeleteKey)
        Me.Controls.Add(Me.ButtonCreate)
        Me.Controls.Add(Me.AxRegistryAx1)
        Me.Name = "Form1"
        Me.Text = "Working with ActiveX Registry"
        CType(Me.AxRegistryAx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
