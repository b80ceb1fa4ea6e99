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
    Private components As System.ComponentModel.IContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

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
        'ButtonCreate
        '
        Me.ButtonCreate.Location = New System.Drawing.Point(8, 84)
        Me.ButtonCreate.Name = "ButtonCreate"
        Me.ButtonCreate.Size = New System.Drawing.Size(224, 32)
        Me.ButtonCreate.TabIndex = 22
        Me.ButtonCreate.Text = "Create\Open this key"
        '
        'ButtonDeleteKey
        '
        Me.ButtonDeleteKey.Location = New System.Drawing.Point(8, 124)
        Me.ButtonDeleteKey.Name = "ButtonDeleteKey"
        Me.ButtonDeleteKey.Size = New System.Drawing.Size(224, 32)
        Me.ButtonDeleteKey.TabIndex = 23
        Me.ButtonDeleteKey.Text = "Delete key"
        '
        'TextBoxLog
        '
        Me.TextBoxLog.Location = New System.Drawing.Point(8, 204)
        Me.TextBoxLog.Multiline = True
        Me.TextBoxLog.ReadOnly = True
        Me.TextBoxLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxLog.Name = "TextBoxLog"
        Me.TextBoxLog.Size = New System.Drawing.Size(224, 396)
        Me.TextBoxLog.TabIndex = 24
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(240, 8)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 112)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.Text = "Registry key"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.Text = "Key:"
        '
        'TextBoxKey
        '
        Me.TextBoxKey.Location = New System.Drawing.Point(288, 28)
        Me.TextBoxKey.Name = "TextBoxKey"
        Me.TextBoxKey.Size = New System.Drawing.Size(304, 20)
        Me.TextBoxKey.TabIndex = 26
        Me.TextBoxKey.Text = "HKEY_CURRENT_USER\Software\vb7Example"
        '
        'ButtonEnumSub
        '
        Me.ButtonEnumSub.Location = New System.Drawing.Point(248, 68)
        Me.ButtonEnumSub.Name = "ButtonEnumSub"
        Me.ButtonEnumSub.Size = New System.Drawing.Size(168, 32)
        Me.ButtonEnumSub.TabIndex = 27
        Me.ButtonEnumSub.Text = "Enumerate sub keys"
        '
        'ButtonEnumValues
        '
        Me.ButtonEnumValues.Location = New System.Drawing.Point(424, 68)
        Me.ButtonEnumValues.Name = "ButtonEnumValues"
        Me.ButtonEnumValues.Size = New System.Drawing.Size(168, 32)
        Me.ButtonEnumValues.TabIndex = 28
        Me.ButtonEnumValues.Text = "Enumerate values"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBoxName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ButtonGetInt)
        Me.GroupBox2.Controls.Add(Me.ButtonSetInt)
        Me.GroupBox2.Controls.Add(Me.ButtonSetString)
        Me.GroupBox2.Controls.Add(Me.ButtonGetEString)
        Me.GroupBox2.Controls.Add(Me.ButtonSetEString)
        Me.GroupBox2.Controls.Add(Me.ButtonGetMString)
        Me.GroupBox2.Controls.Add(Me.ButtonSetMString)
        Me.GroupBox2.Controls.Add(Me.ButtonGetData)
        Me.GroupBox2.Controls.Add(Me.ButtonSetData)
        Me.GroupBox2.Location = New System.Drawing.Point(240, 128)
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 472)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.Text = "Values"
        '
        'LabelName
        '
        Me.LabelName.Location = New System.Drawing.Point(248, 148)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(48, 16)
        Me.LabelName.Text = "Name:"
        '
        'ComboBoxName
        '
        Me.ComboBoxName.Location = New System.Drawing.Point(56, 16)
        Me.ComboBoxName.Name = "ComboBoxName"
        Me.ComboBoxName.Size = New System.Drawing.Size(296, 21)
        Me.ComboBoxName.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.Text = "Data:"
        '
        'TextBoxData
        '
        Me.TextBoxData.Location = New System.Drawing.Point(296, 172)
        Me.TextBoxData.Name = "TextBoxData"
        Me.TextBoxData.Size = New System.Drawing.Size(296, 20)
        Me.TextBoxData.TabIndex = 31
        '
        'ButtonGetBool
        '
        Me.ButtonGetBool.Location = New System.Drawing.Point(248, 208)
        Me.ButtonGetBool.Name = "ButtonGetBool"
        Me.ButtonGetBool.Size = New System.Drawing.Size(168, 32)
        Me.ButtonGetBool.TabIndex = 32
        Me.ButtonGetBool.Text = "Get Boolean"
        '
        'ButtonSetBool
        '
        Me.ButtonSetBool.Location = New System.Drawing.Point(424, 208)
        Me.ButtonSetBool.Name = "ButtonSetBool"
        Me.ButtonSetBool.Size = New System.Drawing.Size(168, 32)
        Me.ButtonSetBool.TabIndex = 33
        Me.ButtonSetBool.Text = "Set Boolean"
        '
        'ButtonGetInt
        '
        Me.ButtonGetInt.Location = New System.Drawing.Point(8, 132)
        Me.ButtonGetInt.Name = "ButtonGetInt"
        Me.ButtonGetInt.Size = New System.Drawing.Size(168, 32)
        Me.ButtonGetInt.TabIndex = 34
        Me.ButtonGetInt.Text = "Get Integer"
        '
        'ButtonSetInt
        '
        Me.ButtonSetInt.Location = New System.Drawing.Point(184, 132)
        Me.ButtonSetInt.Name = "ButtonSetInt"
        Me.ButtonSetInt.Size = New System.Drawing.Size(168, 32)
        Me.ButtonSetInt.TabIndex = 35
        Me.ButtonSetInt.Text = "Set Integer"
        '
        'ButtonGetString
        '
        Me.ButtonGetString.Location = New System.Drawing.Point(248, 312)
        Me.ButtonGetString.Name = "ButtonGetString"
        Me.ButtonGetString.Size = New System.Drawing.Size(168, 32)
        Me.ButtonGetString.TabIndex = 36
        Me.ButtonGetString.Text = "Get String"
        '
        'ButtonSetString
        '
        Me.ButtonSetString.Location = New System.Drawing.Point(184, 184)
        Me.ButtonSetString.Name = "ButtonSetString"
        Me.ButtonSetString.Size = New System.Drawing.Size(168, 32)
        Me.ButtonSetString.TabIndex = 37
        Me.ButtonSetString.Text = "Set String"
        '
        'ButtonGetEString
        '
        Me.ButtonGetEString.Location = New System.Drawing.Point(8, 236)
        Me.ButtonGetEString.Name = "ButtonGetEString"
        Me.ButtonGetEString.Size = New System.Drawing.Size(168, 32)
        Me.ButtonGetEString.TabIndex = 38
        Me.ButtonGetEString.Text = "Get Expanded string"
        '
        'ButtonSetEString
        '
        Me.ButtonSetEString.Location = New System.Drawing.Point(184, 236)
        Me.ButtonSetEString.Name = "ButtonSetEString"
        Me.ButtonSetEString.Size = New System.Drawing.Size(168, 32)
        Me.ButtonSetEString.TabIndex = 39
        Me.ButtonSetEString.Text = "Set Expanded string"
        '
        'ButtonGetMString
        '
        Me.ButtonGetMString.Location = New System.Drawing.Point(8, 288)
        Me.ButtonGetMString.Name = "ButtonGetMString"
        Me.ButtonGetMString.Size = New System.Drawing.Size(168, 32)
        Me.ButtonGetMString.TabIndex = 40
        Me.ButtonGetMString.Text = "Get Multi string"
        '
        'ButtonSetMString
        '
        Me.ButtonSetMString.Location = New System.Drawing.Point(184, 288)
        Me.ButtonSetMString.Name = "ButtonSetMString"
        Me.ButtonSetMString.Size = New System.Drawing.Size(168, 32)
        Me.ButtonSetMString.TabIndex = 41
        Me.ButtonSetMString.Text = "Set Multi string"
        '
        'ButtonGetData
        '
        Me.ButtonGetData.Location = New System.Drawing.Point(8, 340)
        Me.ButtonGetData.Name = "ButtonGetData"
        Me.ButtonGetData.Size = New System.Drawing.Size(168, 32)
        Me.ButtonGetData.TabIndex = 42
        Me.ButtonGetData.Text = "Get Binary data"
        '
        'ButtonSetData
        '
        Me.ButtonSetData.Location = New System.Drawing.Point(184, 340)
        Me.ButtonSetData.Name = "ButtonSetData"
        Me.ButtonSetData.Size = New System.Drawing.Size(168, 32)
        Me.ButtonSetData.TabIndex = 43
        Me.ButtonSetData.Text = "Set Binary data"
        '
        'ButtonDeleteValue
        '
        Me.ButtonDeleteValue.Location = New System.Drawing.Point(248, 548)
        Me.ButtonDeleteValue.Name = "ButtonDeleteValue"
        Me.ButtonDeleteValue.Size = New System.Drawing.Size(344, 32)
        Me.ButtonDeleteValue.TabIndex = 44
        Me.ButtonDeleteValue.Text = "Delete value"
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
