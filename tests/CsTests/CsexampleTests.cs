/*
 * Drives csexample.Form1 only by filling its text boxes and calling PerformClick on its buttons,
 * then checks both what the form shows (log, captions, enabled states) and what really landed in
 * the registry, read back through Microsoft.Win32. xUnit builds a new instance for every test, so
 * each test gets its own form and its own GUID-named sub key, and Dispose removes the whole tests
 * key afterwards. Set and Get wrap the name-data-click sequence, and ClickAndCloseBox handles the
 * buttons that answer with a modal error box.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;

/// <summary>
/// Each job of the C# registry window, through csexample.Form1 with the registry stand-in as its
/// control, on a key of its own under HKEY_CURRENT_USER\Software\csexample-tests.
/// </summary>
public class CsexampleTests : IDisposable
{
    private const string TestsKey = @"Software\csexample-tests";
    private readonly string subKey = TestsKey + @"\" + Guid.NewGuid();
    /// <summary>
    /// Created with the instance, so no form state carries from one test to the next.
    /// </summary>
    private readonly csexample.Form1 form = new csexample.Form1();

    public CsexampleTests()
    {
        // Shown first because PerformClick raises Click only on a button that can be selected,
        // which needs it visible and enabled; clicking a disabled button therefore does nothing.
        form.Show();
        // The key does not exist yet, so the first Create in a test takes the "Key created" path.
        form.TextBoxKey.Text = @"HKEY_CURRENT_USER\" + subKey;
    }

    public void Dispose()
    {
        form.Dispose();
        // Removes every test key at once; false keeps it from throwing when a test never created
        // its key.
        Registry.CurrentUser.DeleteSubKeyTree(TestsKey, false);
    }

    /// <summary>
    /// CreateSubKey opens the key if it is present and creates it otherwise, so tests use this both
    /// to seed data before the form opens the key and to read back what the form stored.
    /// </summary>
    private RegistryKey Key() => Registry.CurrentUser.CreateSubKey(subKey);

    private void Set(string name, string data, Button set)
    {
        form.ComboBoxName.Text = name;
        form.TextBoxData.Text = data;
        set.PerformClick();
    }

    private string Get(string name, Button get)
    {
        form.ComboBoxName.Text = name;
        form.TextBoxData.Text = "";
        get.PerformClick();
        return form.TextBoxData.Text;
    }

    /// <summary>
    /// Clicks the button and closes the modal box it shows; returns the box's caption, or null.
    /// </summary>
    internal static string ClickAndCloseBox(Button button)
    {
        // A modal box makes PerformClick block inside the box's own message loop; the Windows
        // Forms timer ticks on that same thread within that loop, finds the modal form, records
        // its caption and closes it, which lets the click return. If no box appears, no tick finds
        // one and the caption stays null.
        string caption = null;
        var timer = new Timer { Interval = 50 };
        timer.Tick += (sender, e) =>
        {
            Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
            if (box != null)
            {
                caption = box.Text;
                box.Close();
            }
        };
        timer.Start();
        button.PerformClick();
        // Stopped only after the click returns; ticks after the box has closed find no modal form
        // and do nothing.
        timer.Dispose();
        return caption;
    }

    [Fact]
    public void CreateOpensOrCreatesTheKeyAndCloseUndoesIt()
    {
        // An unknown root logs nothing and leaves the key unopened, which the disabled name box
        // shows.
        form.TextBoxKey.Text = @"HKEY_NOWHERE\Software";
        form.ButtonCreate.PerformClick();
        Assert.Equal("", form.TextBoxLog.Text);
        Assert.False(form.ComboBoxName.Enabled);

        form.TextBoxKey.Text = @"HKEY_CURRENT_USER\" + subKey;
        form.ButtonCreate.PerformClick();
        Assert.Contains("Key created \"HKEY_CURRENT_USER\\" + subKey + "\"", form.TextBoxLog.Text);
        Assert.DoesNotContain("Key opened", form.TextBoxLog.Text);
        Assert.Equal("Close key", form.ButtonCreate.Text);
        Assert.Equal("Values (Total 0)", form.GroupBox2.Text);
        Assert.True(form.ComboBoxName.Enabled);
        Assert.False(form.TextBoxKey.Enabled);

        // The same button closes the key once it is open.
        form.ButtonCreate.PerformClick();
        Assert.Contains("Key close", form.TextBoxLog.Text);
        Assert.Equal("Create\\Open this key", form.ButtonCreate.Text);
        Assert.False(form.ComboBoxName.Enabled);
        Assert.True(form.ButtonDeleteKey.Enabled);

        // Seeded through a separate handle while the form has the key closed, so the next Create
        // takes the "opened" path and enumerates what it finds.
        using (RegistryKey key = Key())
        {
            key.SetValue("answer", 42);
            key.CreateSubKey("child").Close();
        }
        // Cleared so StartsWith checks the first text this click writes: a separator line, then a
        // blank line.
        form.TextBoxLog.Clear();
        form.ButtonCreate.PerformClick();
        Assert.StartsWith("=================================================\r\n\r\nKey opened \"", form.TextBoxLog.Text);
        Assert.DoesNotContain("Key created", form.TextBoxLog.Text);
        Assert.Contains("Enumerating sub keys:\r\n\tchild\r\nEnumerating values:\r\n\tanswer\r\n", form.TextBoxLog.Text);
        Assert.Equal(new object[] { "answer" }, form.ComboBoxName.Items.Cast<object>());
        Assert.Equal("Values (Total 1)", form.GroupBox2.Text);
    }

    [Fact]
    public void BooleanTakesTrueOrANumberAndRefusesOtherText()
    {
        form.ButtonCreate.PerformClick();
        // "false" stores 0 and reads back as False; "5" stores 1, so any nonzero number counts as
        // true.
        Set("flag", "false", form.ButtonSetBool);
        Assert.Equal("False", Get("flag", form.ButtonGetBool));
        Set("flag", "5", form.ButtonSetBool);
        Assert.Contains("SET: \"flag\" (type: Boolean) -> True", form.TextBoxLog.Text);
        Assert.Equal("True", Get("flag", form.ButtonGetBool));
        Assert.Contains("GET: \"flag\" (type: Boolean) is True", form.TextBoxLog.Text);
        Assert.Equal("Values (Total 1)", form.GroupBox2.Text);
        Assert.Equal(1, Key().GetValue("flag"));

        // Text that is neither true nor a number shows a box captioned Error; empty text goes
        // through Set, which closes no box, so it must neither show one nor store a value, leaving
        // only "flag".
        form.TextBoxData.Text = "maybe";
        Assert.Equal("Error", ClickAndCloseBox(form.ButtonSetBool));
        Set("empty", "", form.ButtonSetBool);
        Assert.Equal(new[] { "flag" }, Key().GetValueNames());
        Assert.Equal(1, Key().GetValue("flag"));
    }

    [Fact]
    public void IntegerStoresZeroForTextThatIsNoNumber()
    {
        form.ButtonCreate.PerformClick();
        Set("count", "42", form.ButtonSetInt);
        Assert.Equal("42", Get("count", form.ButtonGetInt));
        // "abc" is stored as 0, and the data box is rewritten to show that 0.
        Set("other", "abc", form.ButtonSetInt);
        Assert.Equal("0", form.TextBoxData.Text);
        Assert.Contains("SET: \"other\" (type: Integer) -> 0", form.TextBoxLog.Text);
        Assert.Equal(0, Key().GetValue("other"));
        Assert.Equal("Values (Total 2)", form.GroupBox2.Text);
        Assert.Equal(2, form.ComboBoxName.Items.Count);
    }

    [Fact]
    public void StringAndExpandedStringKeepTheirText()
    {
        form.ButtonCreate.PerformClick();
        Set("text", "hello", form.ButtonSetString);
        // The %HOME% reference stays unexpanded in both the stored value and the logged text.
        Set("path", "%HOME%/bin", form.ButtonSetEString);
        Assert.Equal("hello", Get("text", form.ButtonGetString));
        Assert.Equal("%HOME%/bin", Get("path", form.ButtonGetEString));
        Assert.Contains("GET: \"path\" (type: Expanded String) is %HOME%/bin", form.TextBoxLog.Text);
        Assert.Equal(RegistryValueKind.ExpandString, Key().GetValueKind("path"));
        Assert.Equal("Values (Total 2)", form.GroupBox2.Text);
    }

    [Fact]
    public void MultiStringStoresTheTextTwice()
    {
        form.ButtonCreate.PerformClick();
        Set("lines", "a", form.ButtonSetMString);
        // One line of data becomes a two-element array; Get shows a single "a", while the log
        // lists both.
        Assert.Equal(new[] { "a", "a" }, Key().GetValue("lines"));
        Assert.Equal("a", Get("lines", form.ButtonGetMString));
        Assert.EndsWith("GET: \"lines\" (type: Multi string) is:\r\n\ta\r\n\ta\r\n", form.TextBoxLog.Text);
    }

    [Fact]
    public void BinaryDataStoresOneByteACharacterLoggedInHex()
    {
        form.ButtonCreate.PerformClick();
        // Each character becomes one byte, logged as hex without a leading zero and with a
        // trailing space: A, B and newline give "41 42 A ".
        Set("bytes", "AB\n", form.ButtonSetData);
        Assert.Contains("SET: \"bytes\" (type: Binary data) -> 41 42 A ", form.TextBoxLog.Text);
        Assert.Equal(new byte[] { 0x41, 0x42, 0x0A }, Key().GetValue("bytes"));
        Assert.Equal("AB\n", Get("bytes", form.ButtonGetData));
        Assert.Contains("GET: \"bytes\" (type: Binary data) is 41 42 A ", form.TextBoxLog.Text);

        form.ComboBoxName.Text = "wide";
        // U+0436 does not fit in one byte, so the set fails with an Error box and neither stores
        // nor logs the value.
        form.TextBoxData.Text = "A\u0436";
        Assert.Equal("Error", ClickAndCloseBox(form.ButtonSetData));
        Assert.Equal(new[] { "bytes" }, Key().GetValueNames());
        Assert.DoesNotContain("\"wide\"", form.TextBoxLog.Text);
    }

    [Fact]
    public void ANameEnablesThePairOfItsTypeAndAnUnknownNameNoGet()
    {
        // One value of each kind is written before the form opens the key, so its list holds all
        // five names.
        using (RegistryKey key = Key())
        {
            key.SetValue("int", 1, RegistryValueKind.DWord);
            key.SetValue("string", "s", RegistryValueKind.String);
            key.SetValue("expand", "%HOME%", RegistryValueKind.ExpandString);
            key.SetValue("multi", new[] { "m" }, RegistryValueKind.MultiString);
            key.SetValue("binary", new byte[] { 1 }, RegistryValueKind.Binary);
        }
        form.ButtonCreate.PerformClick();
        Button[] gets = { form.ButtonGetInt, form.ButtonGetString, form.ButtonGetEString, form.ButtonGetMString, form.ButtonGetData };
        Button[] sets = { form.ButtonSetInt, form.ButtonSetString, form.ButtonSetEString, form.ButtonSetMString, form.ButtonSetData };
        string[] names = { "int", "string", "expand", "multi", "binary" };
        for (int i = 0; i < names.Length; i++)
        {
            form.ComboBoxName.Text = names[i];
            // The expected mask is true only at the index of the current name; for "expand", i is
            // 2, so only ButtonGetEString and ButtonSetEString may be enabled.
            Assert.Equal(gets.Select((button, j) => j == i), gets.Select(button => button.Enabled));
            Assert.Equal(sets.Select((button, j) => j == i), sets.Select(button => button.Enabled));
            // The Boolean pair shares the DWORD kind, so it is enabled only for "int".
            Assert.Equal(i == 0, form.ButtonGetBool.Enabled && form.ButtonSetBool.Enabled);
            Assert.True(form.ButtonDeleteValue.Enabled);
        }
        // A name with no value enables no Get button, every typed Set button, and no delete.
        form.ComboBoxName.Text = "unknown";
        Assert.DoesNotContain(gets.Append(form.ButtonGetBool), button => button.Enabled);
        Assert.All(sets, button => Assert.True(button.Enabled));
        Assert.False(form.ButtonDeleteValue.Enabled);
    }

    [Fact]
    public void EnumerateListsSubKeysAndValues()
    {
        form.ButtonCreate.PerformClick();
        // Enumerating an empty key logs the "No ... found" lines instead of lists.
        form.ButtonEnumSub.PerformClick();
        form.ButtonEnumValues.PerformClick();
        Assert.EndsWith("Enumerating sub keys. No sub-keys found.\r\nEnumerating values. No values found.\r\n", form.TextBoxLog.Text);
        // Closes the key; it is then seeded and reopened, and the log is cleared because reopening
        // enumerates too.
        form.ButtonCreate.PerformClick();
        using (RegistryKey key = Key())
        {
            key.CreateSubKey("one").Close();
            key.CreateSubKey("two").Close();
            key.SetValue("v", "x");
        }
        form.ButtonCreate.PerformClick();
        form.TextBoxLog.Clear();
        form.ButtonEnumSub.PerformClick();
        form.ButtonEnumValues.PerformClick();
        Assert.Equal("Enumerating sub keys:\r\n\tone\r\n\ttwo\r\nEnumerating values:\r\n\tv\r\n", form.TextBoxLog.Text);
    }

    [Fact]
    public void DeleteValueRemovesItFromTheListAndTheTotal()
    {
        form.ButtonCreate.PerformClick();
        Set("a", "1", form.ButtonSetString);
        Set("b", "2", form.ButtonSetString);
        form.ComboBoxName.Text = "a";
        // Deleting updates the name list and the total at once; the name box still says "a", which
        // no longer exists, so its Get and Delete buttons turn off.
        form.ButtonDeleteValue.PerformClick();
        Assert.Contains("Value \"a\" deleted", form.TextBoxLog.Text);
        Assert.Equal(new[] { "b" }, Key().GetValueNames());
        Assert.Equal(new object[] { "b" }, form.ComboBoxName.Items.Cast<object>());
        Assert.Equal("Values (Total 1)", form.GroupBox2.Text);
        Assert.False(form.ButtonGetString.Enabled);
        Assert.False(form.ButtonDeleteValue.Enabled);
    }

    [Fact]
    public void DeleteKeyDeletesAnExistingKeyOnly()
    {
        // The form never opens the key here; Delete key works from the path in the key box and
        // removes the child with it.
        Key().CreateSubKey("child").Close();
        form.ButtonDeleteKey.PerformClick();
        Assert.Contains("Key deleted - \"HKEY_CURRENT_USER\\" + subKey + "\"", form.TextBoxLog.Text);
        Assert.Null(Registry.CurrentUser.OpenSubKey(subKey));
        // A second delete finds no key and logs a failure instead.
        form.ButtonDeleteKey.PerformClick();
        Assert.Contains("Key did not delete - \"HKEY_CURRENT_USER\\" + subKey + "\"", form.TextBoxLog.Text);
    }

    [Fact]
    public void ClearLogEmptiesTheLogAndQuitClosesTheWindow()
    {
        // Deleting the missing key writes to the log, so Clear has something to empty.
        form.ButtonDeleteKey.PerformClick();
        form.ButtonClear.PerformClick();
        Assert.Equal("", form.TextBoxLog.Text);
        form.ButtonQuit.PerformClick();
        Assert.True(form.IsDisposed);
    }
}
