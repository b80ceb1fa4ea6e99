' Provides a Windows Forms front end that opens or creates a registry key through the
' AxRegistryAx1 ActiveX control, then lists, reads, writes and deletes that key's values and
' subkeys. ButtonCreate switches between two states. When closed, only the key path and key
' deletion can be used. When open, a value is named in ComboBoxName and its data is edited in
' TextBoxData. Three helpers set which buttons work: EnableControl for opening and closing,
' EnableGet for names that do not exist yet, and EnableButton for the type code of an existing
' value. After a write or delete, the handlers re-read the type, refill the name list and refresh
' the value total shown in GroupBox2.
Imports RegistryLib

Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Main "

    ''' <summary>
    ''' Windows Forms and hosted ActiveX controls need a single-threaded apartment, so the entry
    ''' point is marked STAThread.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

#End Region

#Region " Procedures "

    ''' <summary>
    ''' Each log entry becomes its own line in TextBoxLog because a CRLF is appended.
    ''' </summary>
    Private Sub AddLog(ByVal Str As String)
        TextBoxLog.AppendText(Str & vbCrLf)
    End Sub

    ''' <summary>
    ''' Rebuilds the name list from the control's indexed ValueNames, from 0 to ValueCounter - 1. It
    ''' runs after each write or delete so that new or removed names show up; with a count of zero
    ''' the list stays empty.
    ''' </summary>
    Private Sub FillComboBox()
        ComboBoxName.Items.Clear()
        Dim i As Integer
        For i = 0 To AxRegistryAx1.ValueCounter - 1
            ComboBoxName.Items.Add(AxRegistryAx1.ValueNames(i))
        Next
    End Sub

    ''' <summary>
    ''' Used when the typed name is not an existing value. The Get and delete buttons follow En, but
    ''' the Set buttons are always switched on, so a new name can still be written with any type.
    ''' </summary>
    Public Sub EnableGet(ByVal En As Boolean)
        ButtonGetBool.Enabled = En
        ButtonGetInt.Enabled = En
        ButtonGetString.Enabled = En
        ButtonGetEString.Enabled = En
        ButtonGetMString.Enabled = En
        ButtonGetData.Enabled = En
        ButtonDeleteValue.Enabled = En
        ButtonDeleteKey.Enabled = En

        ButtonSetBool.Enabled = True
        ButtonSetInt.Enabled = True
        ButtonSetString.Enabled = True
        ButtonSetEString.Enabled = True
        ButtonSetMString.Enabled = True
        ButtonSetData.Enabled = True

    End Sub

    ''' <summary>
    ''' Switches between the open-key state (En = True) and the closed state. The Get and
    ''' value-delete buttons always start off because no value is selected yet. Key deletion and the
    ''' key path box are only usable while no key is open, so the path cannot change under an open
    ''' key.
    ''' </summary>
    Public Sub EnableControl(ByVal En As Boolean)
        ComboBoxName.Text = "New name + set data or select below"
        LabelName.Enabled = En
        ComboBoxName.Enabled = En

        TextBoxData.Enabled = En

        ButtonGetBool.Enabled = False
        ButtonSetBool.Enabled = En
        ButtonGetInt.Enabled = False
        ButtonSetInt.Enabled = En
        ButtonGetString.Enabled = False
        ButtonSetString.Enabled = En
        ButtonGetEString.Enabled = False
        ButtonSetEString.Enabled = En
        ButtonGetMString.Enabled = False
        ButtonSetMString.Enabled = En
        ButtonGetData.Enabled = False
        ButtonSetData.Enabled = En
        ButtonDeleteValue.Enabled = False

        ButtonEnumSub.Enabled = En
        ButtonEnumValues.Enabled = En
        ButtonDeleteKey.Enabled = Not En
        TextBoxKey.Enabled = Not En

    End Sub

    ''' <summary>
    ''' Enables the Get/Set pair matching a type code. The form passes VarType results (3 Integer, 8
    ''' String, 8200 String array, 8209 Byte array) and its own code 128 for expand strings. Boolean
    ''' and Integer share code 3, so both pairs light up together; any other code leaves every pair
    ''' off but still allows deletion.
    ''' </summary>
    Public Sub EnableButton(ByVal iType As Integer)
        ButtonGetBool.Enabled = IIf(iType = 3, True, False)
        ButtonSetBool.Enabled = IIf(iType = 3, True, False)
        ButtonGetInt.Enabled = IIf(iType = 3, True, False)
        ButtonSetInt.Enabled = IIf(iType = 3, True, False)
        ButtonGetString.Enabled = IIf(iType = 8, True, False)
        ButtonSetString.Enabled = IIf(iType = 8, True, False)
        ButtonGetEString.Enabled = IIf(iType = 128, True, False)
        ButtonSetEString.Enabled = IIf(iType = 128, True, False)
        ButtonGetMString.Enabled = IIf(iType = 8200, True, False)
        ButtonSetMString.Enabled = IIf(iType = 8200, True, False)
        ButtonGetData.Enabled = IIf(iType = 8209, True, False)
        ButtonSetData.Enabled = IIf(iType = 8209, True, False)
        ButtonDeleteValue.Enabled = True
    End Sub

#End Region

#Region " Event handlers "

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form opens in the closed-key state, so only the key path and key buttons are active.
        EnableControl(False)
    End Sub

    Private Sub ButtonQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuit.Click
        ' Disposing the main form ends the Application.Run loop started in Main.
        Dispose()
    End Sub

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        TextBoxLog.Clear()
        AddLog("Registry mamangment activity log...")

    End Sub

    Private Sub ComboBoxName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxName.TextChanged
        ' Skips the registry queries while the control's OcxState is Nothing, because this handler
        ' can run from text changes before the control is ready.
        If IsNothing(AxRegistryAx1.OcxState) Then Exit Sub

        ' Name checking runs on every keystroke, so the buttons track whether the text currently
        ' names an existing value.
        If AxRegistryAx1.ValueExists(ComboBoxName.Text) Then
            ' A non-empty expand-string read takes priority and gives code 128. Otherwise the
            ' VarType of GetValue decides; for example, a string value yields 8, which enables
            ' only the String pair.
            If AxRegistryAx1.GetExpandString(ComboBoxName.Text) <> "" Then EnableButton(128) Else _
                EnableButton(VarType(AxRegistryAx1.GetValue(ComboBoxName.Text)))
            ButtonDeleteValue.Enabled = True
        Else
            EnableGet(False)
            ButtonDeleteValue.Enabled = False
        End If
    End Sub


    Private Sub ButtonEnumSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnumSub.Click
        ' Walks SubKeys from 0 to SubKeyCounter - 1, indenting each name in the log.
        If (AxRegistryAx1.SubKeyCounter > 0) Then
            AddLog("Enumerating sub keys:")
            Dim i As Integer
            For i = 0 To AxRegistryAx1.SubKeyCounter - 1
                AddLog("    " & AxRegistryAx1.SubKeys(i))
            Next
        Else
            AddLog("Enumerating sub keys. No sub-keys found.")
        End If
    End Sub

    Private Sub ButtonEnumValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnumValues.Click
        ' Same pattern as the subkey listing, but over ValueNames and ValueCounter.
        If (AxRegistryAx1.ValueCounter > 0) Then
            AddLog("Enumerating values:")
            Dim i As Integer
            For i = 0 To AxRegistryAx1.ValueCounter - 1
                AddLog("    " & AxRegistryAx1.ValueNames(i))
            Next
        Else
            AddLog("Enumerating values. No values found.")
        End If
    End Sub


    Private Sub ButtonCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCreate.Click
        If AxRegistryAx1.IsOpened Or AxRegistryAx1.IsCreated Then '<-- if something return true, that is known state
            AxRegistryAx1.CloseKey(False)
            EnableControl(False)
            ButtonCreate.Text = "Create\Open this key"
            AddLog("Key close")
            AddLog("")
            AddLog("=================================================")
            ComboBoxName.Text = "New name + set data or select below"
        Else
            ' CreateKey returns False on failure, in which case the form stays closed and nothing
            ' is logged. On success, IsOpened or IsCreated tells whether an existing key was
            ' opened or a new one was made.
            If AxRegistryAx1.CreateKey(TextBoxKey.Text, 0, 983103) Then
                AddLog("=================================================")
                AddLog("")
                If AxRegistryAx1.IsOpened Then AddLog("Key opened '" & TextBoxKey.Text & "'")
                If AxRegistryAx1.IsCreated Then AddLog("Key created '" & TextBoxKey.Text & "'")
                EnableControl(True)
                ButtonCreate.Text = "Close key"
                GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"
                ' The enumeration handlers are reused directly. They never read sender or e, so
                ' passing Nothing is harmless.
                ButtonEnumSub_Click(Me, Nothing)
                ButtonEnumValues_Click(Me, Nothing)
                FillComboBox()
                ComboBoxName.Text = "New name + set data or select below"
            End If
        End If
    End Sub

    Private Sub ButtonDeleteKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeleteKey.Click
        ' Works on the path in TextBoxKey, and is only enabled while no key is open.
        If AxRegistryAx1.DeleteKey(TextBoxKey.Text) Then
            AddLog("Key deleted - '" & TextBoxKey.Text & "'")
        Else
            AddLog("Key did not delete - '" & TextBoxKey.Text & "'")
        End If
    End Sub

    Private Sub ButtonGetBool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetBool.Click
        TextBoxData.Text = AxRegistryAx1.GetBool(ComboBoxName.Text)
        AddLog("GET: '" & ComboBoxName.Text & "' (type: Boolean) is " & TextBoxData.Text)
    End Sub

    Private Sub ButtonGetInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetInt.Click
        TextBoxData.Text = AxRegistryAx1.GetInt(ComboBoxName.Text)
        AddLog("GET: '" & ComboBoxName.Text & "' (type: Integer) is " & TextBoxData.Text)
    End Sub

    Private Sub ButtonGetString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetString.Click
        TextBoxData.Text = AxRegistryAx1.GetString(ComboBoxName.Text)
        AddLog("GET: '" & ComboBoxName.Text & "' (type: String) is " & TextBoxData.Text)
    End Sub

    Private Sub ButtonGetEString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetEString.Click
        TextBoxData.Text = AxRegistryAx1.GetExpandString(ComboBoxName.Text)
        AddLog("GET: '" & ComboBoxName.Text & "' (type: Expanded String) is " & TextBoxData.Text)
    End Sub

    Private Sub ButtonGetMString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetMString.Click
        Dim W As String() = AxRegistryAx1.GetMultiString(ComboBoxName.Text)
        ' The text box shows only the first string, while the log lists every element up to
        ' UBound.
        TextBoxData.Text = W(0)
        AddLog("GET: '" & ComboBoxName.Text & "' (type: Multi string) is:")
        Dim i As Integer
        For i = 0 To UBound(W)
            AddLog("   " & W(i))
        Next
    End Sub

    Private Sub ButtonGetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetData.Click
        Dim W() As Byte = AxRegistryAx1.GetBinaryData(ComboBoxName.Text)
        Dim i As Integer
        Dim Str As String
        Dim Str2 As String
        For i = 0 To UBound(W)
            ' Convert.ToChar maps each byte to the character with the same code, and Hex writes no
            ' leading zero. For example, bytes 72, 10 give the text "H" plus a line feed, and the
            ' log " 48 A".
            Str = Str & Convert.ToChar(W(i))
            Str2 = Str2 & " " & Hex(W(i))
        Next
        TextBoxData.Text = Str
        AddLog("GET: '" & ComboBoxName.Text & "' (type: Binary data) is " & Str2)
    End Sub

    Private Sub ButtonSetBool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetBool.Click
        ' Empty text is ignored silently; any exception while setting is reported as invalid
        ' boolean text, and the buttons, list and log are left untouched.
        If TextBoxData.Text = "" Then Exit Sub
        Try
            AxRegistryAx1.SetBool(ComboBoxName.Text, TextBoxData.Text)
        Catch
            MessageBox.Show(TextBoxData.Text & " is not a valid boolean value.", "Error", MessageBoxButtons.OK)
            Exit Sub
        End Try
        EnableButton(VarType(AxRegistryAx1.GetValue(ComboBoxName.Text)))
        FillComboBox()
        GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"
        AddLog("SET: '" & ComboBoxName.Text & "' (type: Boolean) -> " & AxRegistryAx1.GetBool(ComboBoxName.Text))
    End Sub

    Private Sub ButtonSetInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetInt.Click
        ' Non-numeric text resets the box to 0 and stops before anything is written or logged.
        If IsNumeric(TextBoxData.Text) Then
            AxRegistryAx1.SetInt(ComboBoxName.Text, TextBoxData.Text)
            EnableButton(VarType(AxRegistryAx1.GetValue(ComboBoxName.Text)))
        Else
            TextBoxData.Text = 0
            MsgBox("Not an Integer type of data. Please supply any valid digit")
            Exit Sub
        End If

        GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"
        FillComboBox()
        AddLog("SET: '" & ComboBoxName.Text & "' (type: Integer) -> " & TextBoxData.Text)
    End Sub

    Private Sub ButtonSetString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetString.Click
        AxRegistryAx1.SetString(ComboBoxName.Text, TextBoxData.Text)
        EnableButton(VarType(AxRegistryAx1.GetValue(ComboBoxName.Text)))
        GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"
        FillComboBox()
        AddLog("SET: '" & ComboBoxName.Text & "' (type: String) -> " & TextBoxData.Text)
    End Sub

    Private Sub ButtonSetEString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetEString.Click
        AxRegistryAx1.SetExpandString(ComboBoxName.Text, TextBoxData.Text)
        ' The code 128 is passed directly, because VarType of an expand string would not tell it
        ' apart from a plain string.
        EnableButton(128)
        GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"
        FillComboBox()
        AddLog("SET: '" & ComboBoxName.Text & "' (type: Expanded string) -> " & TextBoxData.Text)

    End Sub

    Private Sub ButtonSetMString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetMString.Click
        ' The upper bound of 1 gives a two-element array, and both elements hold the same text,
        ' matching the two log lines below.
        Dim W(1) As String
        W(0) = TextBoxData.Text
        W(1) = TextBoxData.Text
        AxRegistryAx1.SetMultiString(ComboBoxName.Text, W)
        EnableButton(VarType(AxRegistryAx1.GetValue(ComboBoxName.Text)))
        GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"
        FillComboBox()
        AddLog("SET: '" & ComboBoxName.Text & "' (type: Multi string) -> ")
        AddLog("     " & TextBoxData.Text)
        AddLog("     " & TextBoxData.Text)
    End Sub

    Private Sub ButtonSetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetData.Click
        Dim i As Integer
        Dim Str As String
        Dim W() As Char = TextBoxData.Text.ToCharArray
        ' The byte array gets the same upper bound as the character array. Empty text gives UBound
        ' -1, so an empty array is written and the loop never runs.
        Dim W1(UBound(W)) As Byte
        For i = 0 To UBound(W)
            ' Each character maps to one byte, so a character above U+00FF refuses the data and
            ' nothing is written.
            If AscW(W(i)) > 255 Then
                MessageBox.Show(TextBoxData.Text & " is not valid binary data: a character above 255 is more than one byte.", "Error", MessageBoxButtons.OK)
                Exit Sub
            End If
            Str = Str & Hex(Convert.ToInt16(W(i))) & " "
            ' "Hi" gives bytes 72 and 105, logged as "48 69 ".
            W1(i) = Convert.ToByte(W(i))
        Next
        AxRegistryAx1.SetBinaryData(ComboBoxName.Text, W1)
        EnableButton(VarType(AxRegistryAx1.GetValue(ComboBoxName.Text)))
        GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"
        FillComboBox()
        AddLog("SET: '" & ComboBoxName.Text & "' (type: Binary data) -> " & Str)
    End Sub

    Private Sub ButtonDeleteValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeleteValue.Click
        AxRegistryAx1.DeleteValue(ComboBoxName.Text)
        ' Calling the TextChanged handler again re-checks the name, which no longer exists, so the
        ' Get and delete buttons turn off while the Set buttons stay on.
        ComboBoxName_TextChanged(Me, Nothing)
        AddLog("Value '" & ComboBoxName.Text & "' deleted")
        FillComboBox()
        GroupBox2.Text = "Values (Total " & AxRegistryAx1.ValueCounter & ")"

    End Sub

#End Region


End Class
