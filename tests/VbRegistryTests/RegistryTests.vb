''' <summary>
''' Each job of the VB registry window, through vb7Example.Form1 with the registry stand-in as
''' its control, on a key of its own under HKEY_CURRENT_USER\Software\vb7Example-tests.
''' </summary>
Public Class RegistryTests
    Implements IDisposable

    ''' <summary>
    ''' The shared parent of every test's key. Dispose deletes the whole tree under it; the False
    ''' argument keeps that from throwing when the tree is already gone.
    ''' </summary>
    Private Const TestsKey As String = "Software\vb7Example-tests"
    ''' <summary>
    ''' A GUID names each instance's key, so tests never see each other's values.
    ''' </summary>
    Private ReadOnly SubKey As String = TestsKey & "\" & Guid.NewGuid().ToString()
    Private ReadOnly Form As New vb7Example.Form1()

    Public Sub New()
        Form.Show()
        ' The window takes the full path with the hive prefix, while Key() opens the same key
        ' relative to HKEY_CURRENT_USER.
        Form.TextBoxKey.Text = "HKEY_CURRENT_USER\" & SubKey
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Registry.CurrentUser.DeleteSubKeyTree(TestsKey, False)
    End Sub

    ''' <summary>
    ''' CreateSubKey opens the key if it exists and creates it otherwise, with write access. Tests
    ''' use it to seed or inspect values without going through the window.
    ''' </summary>
    Private Function Key() As RegistryKey
        Return Registry.CurrentUser.CreateSubKey(SubKey)
    End Function

    Private Sub SetData(ByVal name As String, ByVal data As String, ByVal button As Button)
        Form.ComboBoxName.Text = name
        Form.TextBoxData.Text = data
        button.PerformClick()
    End Sub

    ''' <summary>
    ''' The data box is emptied before the click. Whatever it holds afterwards must then have been
    ''' written by the get button, not left over from a set.
    ''' </summary>
    Private Function GetData(ByVal name As String, ByVal button As Button) As String
        Form.ComboBoxName.Text = name
        Form.TextBoxData.Text = ""
        button.PerformClick()
        Return Form.TextBoxData.Text
    End Function

    <Fact>
    Public Sub TheTypeCheckIsSkippedWhileTheControlIsNotAttached()
        ' This window is never shown. With a name typed for which no value exists, the string get
        ' button still stays enabled.
        Using unattached As New vb7Example.Form1()
            unattached.ComboBoxName.Text = "name"
            Assert.True(unattached.ButtonGetString.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CreateOpensOrCreatesTheKeyAndCloseUndoesIt()
        ' The key does not exist yet, so the window logs it as created. While it is open the
        ' button reads "Close key", the name box is enabled and deleting the key is disabled.
        Form.ButtonCreate.PerformClick()
        Assert.Contains("Key created 'HKEY_CURRENT_USER\" & SubKey & "'", Form.TextBoxLog.Text)
        Assert.Equal("Close key", Form.ButtonCreate.Text)
        Assert.Equal("Values (Total 0)", Form.GroupBox2.Text)
        Assert.True(Form.ComboBoxName.Enabled)
        Assert.False(Form.ButtonDeleteKey.Enabled)

        Form.ButtonCreate.PerformClick()
        Assert.Contains("Key close", Form.TextBoxLog.Text)
        Assert.Equal("Create\Open this key", Form.ButtonCreate.Text)
        Assert.False(Form.ComboBoxName.Enabled)

        ' A value is seeded while the window has the key closed. Reopening must then log "opened",
        ' not "created", and list that one name.
        Using k As RegistryKey = Key()
            k.SetValue("answer", 42)
        End Using
        Form.TextBoxLog.Clear()
        Form.ButtonCreate.PerformClick()
        Assert.Contains("Key opened 'HKEY_CURRENT_USER\" & SubKey & "'", Form.TextBoxLog.Text)
        Assert.DoesNotContain("Key created", Form.TextBoxLog.Text)
        Assert.Equal(New Object() {"answer"}, Form.ComboBoxName.Items.Cast(Of Object)())
        Assert.Equal("Values (Total 1)", Form.GroupBox2.Text)
    End Sub

    <Fact>
    Public Sub BooleanTakesTrueOrANumberAndRefusesOtherText()
        Form.ButtonCreate.PerformClick()
        ' "False" is stored as false. Any number, such as 5, is stored as 1 and read back as
        ' "True".
        SetData("flag", "False", Form.ButtonSetBool)
        Assert.Equal("False", GetData("flag", Form.ButtonGetBool))
        SetData("flag", "5", Form.ButtonSetBool)
        Assert.Contains("SET: 'flag' (type: Boolean) -> True", Form.TextBoxLog.Text)
        Assert.Equal("True", GetData("flag", Form.ButtonGetBool))
        Assert.Equal(1, Key().GetValue("flag"))
        Assert.Equal("Values (Total 1)", Form.GroupBox2.Text)

        ' "maybe" is neither true nor a number, so an "Error" box appears. An empty data field
        ' writes nothing either, so only "flag" remains.
        Form.TextBoxData.Text = "maybe"
        Assert.Equal("Error", ClickAndCloseBox(Form.ButtonSetBool))
        SetData("empty", "", Form.ButtonSetBool)
        Assert.Equal({"flag"}, Key().GetValueNames())
    End Sub

    <Fact>
    Public Sub IntegerRefusesTextThatIsNoNumber()
        Form.ButtonCreate.PerformClick()
        SetData("count", "42", Form.ButtonSetInt)
        Assert.Equal("42", GetData("count", Form.ButtonGetInt))
        Assert.Contains("SET: 'count' (type: Integer) -> 42", Form.TextBoxLog.Text)
        ' The refused "abc" leaves "0" in the data box and writes no "other" value.
        Form.ComboBoxName.Text = "other"
        Form.TextBoxData.Text = "abc"
        Assert.NotNull(ClickAndCloseBox(Form.ButtonSetInt))
        Assert.Equal("0", Form.TextBoxData.Text)
        Assert.Equal({"count"}, Key().GetValueNames())
    End Sub

    <Fact>
    Public Sub StringAndExpandedStringKeepTheirText()
        Form.ButtonCreate.PerformClick()
        SetData("text", "hello", Form.ButtonSetString)
        ' The expandable string is read back unexpanded, and the stored kind is ExpandString.
        SetData("path", "%HOME%/bin", Form.ButtonSetEString)
        Assert.Equal("hello", GetData("text", Form.ButtonGetString))
        Assert.Equal("%HOME%/bin", GetData("path", Form.ButtonGetEString))
        Assert.Contains("GET: 'path' (type: Expanded String) is %HOME%/bin", Form.TextBoxLog.Text)
        Assert.Equal(RegistryValueKind.ExpandString, Key().GetValueKind("path"))
        Assert.Equal("Values (Total 2)", Form.GroupBox2.Text)
    End Sub

    <Fact>
    Public Sub MultiStringStoresTheTextTwice()
        Form.ButtonCreate.PerformClick()
        ' One line of text is stored as a two-item array. The get shows only "a", but the log
        ' lists both items, each indented three spaces.
        SetData("lines", "a", Form.ButtonSetMString)
        Assert.Equal({"a", "a"}, Key().GetValue("lines"))
        Assert.Equal("a", GetData("lines", Form.ButtonGetMString))
        Assert.EndsWith("GET: 'lines' (type: Multi string) is:" & vbCrLf & "   a" & vbCrLf & "   a" & vbCrLf, Form.TextBoxLog.Text)
    End Sub

    <Fact>
    Public Sub BinaryDataStoresOneByteACharacterLoggedInHex()
        Form.ButtonCreate.PerformClick()
        ' Each character becomes one byte ("A" is 0x41, "B" is 0x42, LF is 0x0A). The log writes
        ' them in hex without leading zeros, each followed by a space.
        SetData("bytes", "AB" & vbLf, Form.ButtonSetData)
        Assert.Contains("SET: 'bytes' (type: Binary data) -> 41 42 A ", Form.TextBoxLog.Text)
        Assert.Equal(New Byte() {&H41, &H42, &HA}, Key().GetValue("bytes"))
        Assert.Equal("AB" & vbLf, GetData("bytes", Form.ButtonGetData))
        Assert.Contains("GET: 'bytes' (type: Binary data) is  41 42 A", Form.TextBoxLog.Text)
    End Sub

    <Fact>
    Public Sub ANameEnablesThePairOfItsTypeAndAnUnknownNameNoGet()
        ' One value of each kind, in the same order as the button arrays and names below.
        Using k As RegistryKey = Key()
            k.SetValue("int", 1, RegistryValueKind.DWord)
            k.SetValue("string", "s", RegistryValueKind.String)
            k.SetValue("expand", "%HOME%", RegistryValueKind.ExpandString)
            k.SetValue("multi", {"m"}, RegistryValueKind.MultiString)
            k.SetValue("binary", New Byte() {1}, RegistryValueKind.Binary)
        End Using
        Form.ButtonCreate.PerformClick()
        Dim gets As Button() = {Form.ButtonGetInt, Form.ButtonGetString, Form.ButtonGetEString, Form.ButtonGetMString, Form.ButtonGetData}
        Dim sets As Button() = {Form.ButtonSetInt, Form.ButtonSetString, Form.ButtonSetEString, Form.ButtonSetMString, Form.ButtonSetData}
        Dim names As String() = {"int", "string", "expand", "multi", "binary"}
        ' For each name, only the get and set buttons at its index are enabled. The Boolean pair
        ' is enabled only for the DWord value at index 0.
        For i As Integer = 0 To names.Length - 1
            Form.ComboBoxName.Text = names(i)
            ' The loop variable is copied so that each lambda reads this iteration's value.
            Dim index As Integer = i
            Assert.Equal(gets.Select(Function(b, j) j = index), gets.Select(Function(b) b.Enabled))
            Assert.Equal(sets.Select(Function(b, j) j = index), sets.Select(Function(b) b.Enabled))
            Assert.Equal(i = 0, Form.ButtonGetBool.Enabled AndAlso Form.ButtonSetBool.Enabled)
            Assert.True(Form.ButtonDeleteValue.Enabled)
        Next
        ' For a name with no value, every get button, Boolean included, is disabled, while all
        ' five set buttons stay enabled.
        Form.ComboBoxName.Text = "unknown"
        Assert.DoesNotContain(gets.Append(Form.ButtonGetBool), Function(b) b.Enabled)
        Assert.All(sets, Sub(b) Assert.True(b.Enabled))
        Assert.False(Form.ButtonDeleteValue.Enabled)
    End Sub

    <Fact>
    Public Sub EnumerateListsSubKeysAndValues()
        Using k As RegistryKey = Key()
            k.CreateSubKey("one").Close()
            k.SetValue("v", "x")
        End Using
        Form.ButtonCreate.PerformClick()
        ' The log is cleared after opening, so the exact match covers only the enumeration output,
        ' each entry indented four spaces.
        Form.TextBoxLog.Clear()
        Form.ButtonEnumSub.PerformClick()
        Form.ButtonEnumValues.PerformClick()
        Assert.Equal("Enumerating sub keys:" & vbCrLf & "    one" & vbCrLf & "Enumerating values:" & vbCrLf & "    v" & vbCrLf, Form.TextBoxLog.Text)
    End Sub

    <Fact>
    Public Sub DeleteValueRemovesItFromTheListAndTheTotal()
        Form.ButtonCreate.PerformClick()
        SetData("a", "1", Form.ButtonSetString)
        SetData("b", "2", Form.ButtonSetString)
        Form.ComboBoxName.Text = "a"
        ' After "a" is deleted it is gone from the key, the list and the total. The delete button
        ' turns off because the typed name no longer exists.
        Form.ButtonDeleteValue.PerformClick()
        Assert.Contains("Value 'a' deleted", Form.TextBoxLog.Text)
        Assert.Equal({"b"}, Key().GetValueNames())
        Assert.Equal(New Object() {"b"}, Form.ComboBoxName.Items.Cast(Of Object)())
        Assert.Equal("Values (Total 1)", Form.GroupBox2.Text)
        Assert.False(Form.ButtonDeleteValue.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteKeyDeletesAnExistingKeyOnly()
        ' The key is created outside the window, which never opens it, so the first delete
        ' succeeds and the second finds nothing and logs a failure.
        Key().Close()
        Form.ButtonDeleteKey.PerformClick()
        Assert.Contains("Key deleted - 'HKEY_CURRENT_USER\" & SubKey & "'", Form.TextBoxLog.Text)
        Assert.Null(Registry.CurrentUser.OpenSubKey(SubKey))
        Form.ButtonDeleteKey.PerformClick()
        Assert.Contains("Key did not delete - 'HKEY_CURRENT_USER\" & SubKey & "'", Form.TextBoxLog.Text)
    End Sub

    <Fact>
    Public Sub ClearLogLeavesItsHeadingAndQuitClosesTheWindow()
        ' The delete writes a line to the log first, so the clear is seen removing real output
        ' while keeping the heading line.
        Form.ButtonDeleteKey.PerformClick()
        Form.ButtonClear.PerformClick()
        Assert.Equal("Registry mamangment activity log..." & vbCrLf, Form.TextBoxLog.Text)
        Form.ButtonQuit.PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
