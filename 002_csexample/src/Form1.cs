/*
 * Drives a Windows Forms window around the axRegistryAx1 ActiveX control. The user types a key
 * path, opens or creates it, then reads, writes, lists and deletes its named values, and each
 * action is echoed to a log text box. ButtonCreate_Click toggles between the closed and open
 * states, and EnableControl switches the matching controls. ButtonDeleteKey.Enabled doubles as the
 * record of that state, since it is left enabled only while no key is open. Typing or choosing a
 * value name runs ComboBoxName_TextChanged, which finds the value's kind and calls EnableButton so
 * only the matching get and set buttons stay on.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Text;
 
 
namespace csexample
{
	/// <summary>
	/// Example for VB6 Registry ActiveX Control
	/// </summary>
	public partial class Form1 : System.Windows.Forms.Form
	{
	private System.Windows.Forms.PictureBox pictureBox1;
		#region Component VisualStudio Designer generated code
		internal System.Windows.Forms.Button ButtonClear;
		internal System.Windows.Forms.Button ButtonQuit;
		internal System.Windows.Forms.TextBox TextBoxLog;
		internal System.Windows.Forms.GroupBox GroupBox2;
		internal System.Windows.Forms.Button ButtonGetData;
		internal System.Windows.Forms.Button ButtonDeleteValue;
		internal System.Windows.Forms.Button ButtonSetMString;
		internal System.Windows.Forms.Button ButtonSetEString;
		internal System.Windows.Forms.Button ButtonSetString;
		internal System.Windows.Forms.Button ButtonSetInt;
		internal System.Windows.Forms.Button ButtonSetBool;
		internal System.Windows.Forms.Button ButtonGetMString;
		internal System.Windows.Forms.Button ButtonGetEString;
		internal System.Windows.Forms.Button ButtonGetString;
		internal System.Windows.Forms.Button ButtonGetInt;
		internal System.Windows.Forms.Button ButtonGetBool;
		internal System.Windows.Forms.TextBox TextBoxData;
		internal System.Windows.Forms.ComboBox ComboBoxName;
		internal System.Windows.Forms.Label LabelName;
		internal System.Windows.Forms.Button ButtonSetData;
		internal System.Windows.Forms.Button ButtonEnumValues;
		internal System.Windows.Forms.Button ButtonEnumSub;
		internal System.Windows.Forms.Button ButtonDeleteKey;
		internal System.Windows.Forms.Button ButtonCreate;
		internal System.Windows.Forms.TextBox TextBoxKey;
		internal System.Windows.Forms.Label Label2;
		internal System.Windows.Forms.GroupBox GroupBox1;
		internal System.Windows.Forms.Label Label1;
		/// <summary>
		/// Every key and value operation in the form goes through this control, and its IsOpened
		/// and IsCreated flags decide what the Create button does.
		/// </summary>
		private AxRegistryLib.AxRegistryAx axRegistryAx1;
        /// <summary>
        /// Dispose disposes this container only when it is not null.
        /// </summary>
        private System.ComponentModel.Container components = null;
        #endregion

		public Form1()
		{
			InitializeComponent();
		}

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      // Managed children are released only when called through Dispose(), not from the finalizer,
      // while the base call runs in both cases.
      if( disposing )
      {
        if(components != null)
        {
          components.Dispose();
        }
      }

      base.Dispose( disposing );
    }

    /// <summary>
    /// The main entry point for the application.
    /// </summary>
		[STAThread]
		static void Main() 
		{
			// STAThread puts the UI thread in a single-threaded apartment, which Windows Forms and
			// the hosted ActiveX control need, and Run blocks until the form goes away.
			Application.Run(new Form1());
		}
 
		protected void AddLog(string Str)
		{
			// The CRLF makes the next entry start on its own line, so an empty Str gives a blank
			// separator line.
			TextBoxLog.AppendText(Str+"\r\n");
		}

		/// <summary>
		/// Sets the read buttons and both delete buttons to En but always enables every set button,
		/// so a name with no stored value can still be written with any type. The only caller
		/// passes false, which also keeps ButtonDeleteKey off while a key is open.
		/// </summary>
		protected void EnableGet(bool En)
		{
			ButtonGetBool.Enabled = En;
			ButtonGetInt.Enabled = En;
			ButtonGetString.Enabled = En;
			ButtonGetEString.Enabled = En;
			ButtonGetMString.Enabled = En;
			ButtonGetData.Enabled = En;
			ButtonDeleteValue.Enabled = En;
			ButtonDeleteKey.Enabled = En;
			ButtonSetBool.Enabled = true;
			ButtonSetInt.Enabled = true;
			ButtonSetString.Enabled = true;
			ButtonSetEString.Enabled = true;
			ButtonSetMString.Enabled = true;
			ButtonSetData.Enabled = true;
		}

		protected void FillComboBox()
		{
			// The list is cleared first, so a null ValueNames result or one that is not an array
			// leaves it empty.
			ComboBoxName.Items.Clear();
			Array Tmp = axRegistryAx1.ValueNames as Array;
			if(Tmp != null)
			{
				for(int i = 0; i <Tmp.Length; i++)
				{
					ComboBoxName.Items.Add(Tmp.GetValue(i) as string);
				}
			}
		}

		/// <summary>
		/// En true means a key is open: name, data, set and enum controls turn on while the key
		/// path box and Delete Key turn off. Every get button and Delete Value start disabled until
		/// ComboBoxName_TextChanged finds an existing value. The final Text assignment raises
		/// TextChanged, which acts only when En is true.
		/// </summary>
		protected void EnableControl(bool En)
		{
			LabelName.Enabled = En;
			ComboBoxName.Enabled = En;
			TextBoxData.Enabled = En;
			ButtonGetBool.Enabled = false;
			ButtonSetBool.Enabled = En;
			ButtonGetInt.Enabled = false;
			ButtonSetInt.Enabled = En;
			ButtonGetString.Enabled = false;
			ButtonSetString.Enabled = En;
			ButtonGetEString.Enabled = false;
			ButtonSetEString.Enabled = En;
			ButtonGetMString.Enabled = false;
			ButtonSetMString.Enabled = En;
			ButtonGetData.Enabled = false;
			ButtonSetData.Enabled = En;
			ButtonDeleteValue.Enabled = false;
			ButtonEnumSub.Enabled = En;
			ButtonEnumValues.Enabled = En;
			ButtonDeleteKey.Enabled = !En;
			TextBoxKey.Enabled = !En;
			ComboBoxName.Text = "New name + set data or select below";
		}

		/// <summary>
		/// Turns on the get/set pair matching the value's type and the others off. int stands for
		/// both the Boolean and Integer buttons, and double is used as a marker for expandable
		/// strings. Example: string[] enables only the multi-string pair plus Delete Value.
		/// </summary>
		protected void EnableButton(Type type)
		{
			ButtonGetBool.Enabled = type ==  typeof(int);
			ButtonSetBool.Enabled = type ==  typeof(int);
			ButtonGetInt.Enabled = type ==  typeof(int);
			ButtonSetInt.Enabled = type ==  typeof(int);
			ButtonGetString.Enabled = type ==  typeof(string);
			ButtonSetString.Enabled = type ==  typeof(string);
			ButtonGetEString.Enabled = type ==  typeof(double);
			ButtonSetEString.Enabled = type ==  typeof(double);
			ButtonGetMString.Enabled = type ==  typeof(string[]);
			ButtonSetMString.Enabled = type ==  typeof(string[]);
			ButtonGetData.Enabled = type ==  typeof(byte[]);
			ButtonSetData.Enabled = type ==  typeof(byte[]);
			ButtonDeleteValue.Enabled = true;
		}

		private void ButtonEnumSub_Click(object sender, System.EventArgs e)
		{
			// Sub-key names are listed only when SubKeyCounter is positive; ButtonCreate_Click
			// also calls this handler directly after opening a key.
			if(axRegistryAx1.SubKeyCounter > 0)
			{
				AddLog("Enumerating sub keys:");
				Array Tmp = axRegistryAx1.SubKeys as Array;
				if(Tmp != null)
				{
					for(int i = 0; i <Tmp.Length; i++)
					{
						AddLog("\t" + (Tmp.GetValue(i) as string));
					}
				}
			}
			else
			{
				AddLog("Enumerating sub keys. No sub-keys found.");
			}
		}

		private void ButtonEnumValues_Click(object sender, System.EventArgs e)
		{
			if(axRegistryAx1.ValueCounter > 0)
			{
				AddLog("Enumerating values:");
				Array Tmp = axRegistryAx1.ValueNames as Array;
				if(Tmp != null)
				{
					for(int i = 0; i <Tmp.Length; i++)
					{
						AddLog("\t" + (Tmp.GetValue(i) as string));
					}
				}
			}
			else
			{
				AddLog("Enumerating values. No values found.");
			}
		}

		private void ButtonCreate_Click(object sender, System.EventArgs e)
		{
			// Acts as a toggle: with a key open or created it closes it and resets the controls,
			// otherwise it tries the path typed in TextBoxKey.
			if(axRegistryAx1.IsOpened || axRegistryAx1.IsCreated)
			{
				axRegistryAx1.CloseKey(false);
				this.EnableControl(false);
				ButtonCreate.Text = "Create\\Open this key";
				AddLog("Key close");
				AddLog("");
				AddLog("=================================================");
				ComboBoxName.Text = "New name + set data or select below";
			}
			else
			{
				// If CreateKey returns false nothing is logged and the form stays in the closed
				// state.
				if(axRegistryAx1.CreateKey(TextBoxKey.Text, 0, 0xF003F))
				{
					AddLog("=================================================");
					AddLog("");
					if(axRegistryAx1.IsOpened)
						AddLog("Key opened \"" + TextBoxKey.Text + "\"");
					if(axRegistryAx1.IsCreated)
						AddLog("Key created \"" + TextBoxKey.Text + "\"");
					this.EnableControl(true);
					ButtonCreate.Text = "Close key";
					// The total is shown, then sub keys and values are logged and the name list
					// filled; the placeholder text comes last so TextChanged runs against the open
					// key.
					GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
					ButtonEnumSub_Click(this, e);
					ButtonEnumValues_Click(this, e);
					FillComboBox();
                    ComboBoxName.Text = "New name + set data or select below";
				}
			}
		}

		private void ComboBoxName_TextChanged(object sender, System.EventArgs e)
		{
			// A disabled ButtonDeleteKey means a key is open, so value lookups run only then.
			if(!ButtonDeleteKey.Enabled)
			{
				if(axRegistryAx1.ValueExists(ComboBoxName.Text))
				{
					// A non-null GetExpandString result maps to the double marker; any other
					// value's kind comes from the runtime type of GetValue, so an int value lights
					// the Boolean and Integer buttons.
					if(axRegistryAx1.GetExpandString(ComboBoxName.Text) != null)
						EnableButton(typeof(double));
					else
						EnableButton(axRegistryAx1.GetValue(ComboBoxName.Text).GetType());
					ButtonDeleteValue.Enabled = true;
				}
				else
				{
					// For an unknown name, reads and deletes go off but every setter stays on, so
					// typing a new name and setting data creates the value.
					EnableGet(false);
					ButtonDeleteValue.Enabled = false;
				}
			}
		}

		private void Form1_Load(object sender, System.EventArgs e)
		{
			this.EnableControl(false);
		}

		private void ButtonDeleteKey_Click(object sender, System.EventArgs e)
		{
			// Deletes the path typed in TextBoxKey, and this button is enabled only while no key
			// is open.
			if(axRegistryAx1.DeleteKey(TextBoxKey.Text))
				AddLog("Key deleted - \"" + TextBoxKey.Text + "\"");
			else
				AddLog("Key did not delete - \"" + TextBoxKey.Text + "\"");

		}

		private void ButtonQuit_Click(object sender, System.EventArgs e)
		{
			// Disposing the main form destroys its window, which ends the message loop started in
			// Main.
			this.Dispose();
		}
		private void ButtonClear_Click(object sender, System.EventArgs e)
		{
			TextBoxLog.Clear();
		}

		private void ButtonGetBool_Click(object sender, System.EventArgs e)
		{
			// The value is shown in its Boolean ToString form, True or False.
			TextBoxData.Text = axRegistryAx1.GetBool(ComboBoxName.Text).ToString();
			AddLog("GET: \"" + ComboBoxName.Text + "\" (type: Boolean) is " + TextBoxData.Text);
		}

		private void ButtonGetInt_Click(object sender, System.EventArgs e)
		{
			TextBoxData.Text = axRegistryAx1.GetInt(ComboBoxName.Text).ToString();
			AddLog("GET: \"" + ComboBoxName.Text + "\" (type: Integer) is " + TextBoxData.Text);
		}

		private void ButtonGetString_Click(object sender, System.EventArgs e)
		{
			TextBoxData.Text = axRegistryAx1.GetString(ComboBoxName.Text);
			AddLog("GET: \"" + ComboBoxName.Text + "\" (type: String) is " + TextBoxData.Text);
		}

		private void ButtonGetEString_Click(object sender, System.EventArgs e)
		{
			TextBoxData.Text = axRegistryAx1.GetExpandString(ComboBoxName.Text);
			AddLog("GET: \"" + ComboBoxName.Text + "\" (type: Expanded String) is " + TextBoxData.Text);
		}

		private void ButtonGetMString_Click(object sender, System.EventArgs e)
		{
			// Only the first string goes to TextBoxData, while the log gets every element on a
			// tab-indented line; a null or empty result changes nothing and logs nothing.
			Array Tmp = axRegistryAx1.GetMultiString(ComboBoxName.Text) as Array;
			if(Tmp != null)
			{
				if(Tmp.Length != 0)
				{
					TextBoxData.Text = Tmp.GetValue(0) as string;
					AddLog("GET: \"" + ComboBoxName.Text + "\" (type: Multi string) is:");
					for(int i = 0; i < Tmp.Length; i++)
					{
						AddLog("\t" + (Tmp.GetValue(i) as string));
					}
				}
			}
		}

		private void ButtonGetData_Click(object sender, System.EventArgs e)
		{
			// Each element is shown twice: as a character in TextBoxData and as hex in the log.
			// {0:X} does not pad, so bytes 10 and 65 log as "A 41".
			Array Tmp = axRegistryAx1.GetBinaryData(ComboBoxName.Text) as Array;
			StringBuilder Output = new StringBuilder();
			if(Tmp != null)
			{
				// Text is cleared first because the loop appends one character per element.
				TextBoxData.Text = "";
				for(int i = 0; i <Tmp.Length; i++)
				{
					TextBoxData.Text += Convert.ToChar(Tmp.GetValue(i));
					Output.AppendFormat("{0:X} ", Tmp.GetValue(i));
				}
				AddLog("GET: \"" + ComboBoxName.Text + "\" (type: Binary data) is " + Output.ToString());
			}
		}

		private void ButtonSetBool_Click(object sender, System.EventArgs e)
		{
			// Empty input is ignored without writing.
			if(TextBoxData.Text == "")
				return;
			// Text parsing is tried first; if it throws, the text is read as an integer where zero
			// is false and any other number true, so "-5" gives true and "0" false. Text fitting
			// neither shows an error and writes nothing.
			try
			{
				axRegistryAx1.SetBool(ComboBoxName.Text, Convert.ToBoolean(TextBoxData.Text) ? true : false);
			}
			catch 
			{
				try
				{
					axRegistryAx1.SetBool(ComboBoxName.Text, Convert.ToBoolean(Convert.ToInt32(TextBoxData.Text)));
				}
				catch
				{
					MessageBox.Show(TextBoxData.Text + " is not a valid boolean value.", "Error", MessageBoxButtons.OK);
					return;
				}
			}
			EnableButton(typeof(int));
			FillComboBox();
			GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
			// The log reads the value back through GetBool rather than echoing the input.
			AddLog("SET: \"" + ComboBoxName.Text + "\" (type: Boolean) -> " + axRegistryAx1.GetBool(ComboBoxName.Text).ToString());
		}

		private void ButtonSetInt_Click(object sender, System.EventArgs e)
		{
			try
			{
				axRegistryAx1.SetInt(ComboBoxName.Text, Convert.ToInt32(TextBoxData.Text));
			}
			catch
			{
				// Unparsable, empty or out-of-range text is replaced by 0 and 0 is written, so
				// "abc" stores 0 and the box then shows 0.
				TextBoxData.Text = "0";
				axRegistryAx1.SetInt(ComboBoxName.Text, Convert.ToInt32(TextBoxData.Text));
			}
			EnableButton(typeof(int));
			FillComboBox();
			GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
		AddLog("SET: \"" + ComboBoxName.Text + "\" (type: Integer) -> " + TextBoxData.Text);
		}

		private void ButtonSetString_Click(object sender, System.EventArgs e)
		{
			// The text is written as is, empty included, with no parsing step.
			axRegistryAx1.SetString(ComboBoxName.Text, TextBoxData.Text);
			EnableButton(typeof(string));
			GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
			AddLog("SET: \"" + ComboBoxName.Text + "\" (type: String) -> " + TextBoxData.Text);
			FillComboBox();
		}

		private void ButtonSetEString_Click(object sender, System.EventArgs e)
		{
			axRegistryAx1.SetExpandString(ComboBoxName.Text, TextBoxData.Text);
			EnableButton(typeof(double));
			GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
			AddLog("SET: \"" + ComboBoxName.Text + "\" (type: Expanded string) -> " + TextBoxData.Text);
			FillComboBox();
		}

		private void ButtonSetMString_Click(object sender, System.EventArgs e)
		{
			// Builds a two-element array holding the same text twice, and the log shows both
			// entries.
			String[] tableau = new String[2];
			tableau[0] = TextBoxData.Text;
			tableau[1] = TextBoxData.Text;
			axRegistryAx1.SetMultiString(ComboBoxName.Text, tableau);
			EnableButton(typeof(string[]));
			GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
			AddLog("SET: \"" + ComboBoxName.Text + "\" (type: Multi string) -> ");
			AddLog("\t" + TextBoxData.Text);
			AddLog("\t" + TextBoxData.Text);
			FillComboBox();
		}

		private void ButtonSetData_Click(object sender, System.EventArgs e)
		{
			byte[] array;
			char[] chars;
			StringBuilder Output = new StringBuilder();
            chars = TextBoxData.Text.ToCharArray();
            // One byte slot per character, filled by the loop below.
            array = new byte[chars.Length];
             for (int i = 0; i < chars.Length; i++){
                 // Each character is one byte, so a character above 255 refuses the data and
                 // nothing is written. "AB" becomes bytes 41 42.
                 if (chars[i] > 255)
                 {
                     MessageBox.Show(TextBoxData.Text + " is not valid binary data: a character above 255 is more than one byte.", "Error", MessageBoxButtons.OK);
                     return;
                 }
                 array[i] = Convert.ToByte(chars[i]);
                 Output.AppendFormat("{0:X} ", array[i]);
             }
			// Writing happens only after every character has passed the check.
			axRegistryAx1.SetBinaryData(ComboBoxName.Text, array);
			EnableButton(typeof(Byte[]));
			GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
			AddLog("SET: \"" + ComboBoxName.Text + "\" (type: Binary data) -> " + Output.ToString());
			FillComboBox();
		}

		private void ButtonDeleteValue_Click(object sender, System.EventArgs e)
		{
			
			axRegistryAx1.DeleteValue(ComboBoxName.Text);
			// Rerunning the TextChanged handler after the delete lets it find the name gone and
			// switch the get buttons and Delete Value off.
			ComboBoxName_TextChanged(this, e);
			AddLog("Value \"" + ComboBoxName.Text + "\" deleted");
			GroupBox2.Text = "Values (Total " + axRegistryAx1.ValueCounter.ToString()+")";
			// The list is rebuilt last so the deleted name drops out of the drop-down.
			FillComboBox();
		}
	}
}
