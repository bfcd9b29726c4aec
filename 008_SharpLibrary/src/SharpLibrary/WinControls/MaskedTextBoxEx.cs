using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Text;
using System.Globalization;
using System.Drawing.Design;

using SharpLibrary.Collections;
using SharpLibrary.General;
using SharpLibrary.Win32;
using SharpLibrary.Designers;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Text box that formats and validates user input against a mask.
	/// </summary>
	[DesignerAttribute(typeof(MaskedTextBoxExDesigner))]
	[Description("Implements a masked editor text box")]
	[ToolboxItem(true)]
	[DefaultEvent("MaskInputRejected"), DefaultProperty("Mask") ]
	public class MaskedTextBoxEx : ButtonTextBox
	{
		private const char SPACE = ' ';
		private const char NULL_CHAR = '0';
		private const string MASK_CHARACTERS = "09#L?&CAa.,:/$<>|";

		private const int WM_CUT = 0x0300;
		private const int WM_PASTE = 0x0302;
		private const int WM_CLEAR = 0x0303;

		#region Event-related members
		
		private static readonly object EVENT_MASKCHANGED =
			new object();
			
		/// <summary>
		/// Raised when a property on the MaskedTextBoxEx has changed
		/// </summary>
		[Description("Raised when a property on the MaskedTextBoxEx has changed")]
		[Category("MaskedTextBoxEx Events")]
		public event MaskedTextBoxExPropertyChangedEventHandler MaskedTextBoxPropertyChange;

		/// <summary>
		/// Raised when a property on the MaskedTextBoxEx has changed
		/// </summary>
		[Description("Raised when a property on the MaskedTextBoxEx has changed")]
		[Category("MaskedTextBoxEx Events")]
		public event TokensCreatedEventHandler MaskTokensCreated;

		/// <summary>
		/// Raised when a character in the Text property of the MaskedTextBoxEx is rejected
		/// </summary>
		[Description("Raised when a character in the Text property of the MaskedTextBoxEx is rejected")]
		[Category("MaskedTextBoxEx Events")]
		public event MaskInputRejectedEventHandler MaskInputRejected;

		/// <summary>
		/// Deactivated property. Do not use.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public event System.EventHandler AcceptsTabChanged
		{
			add {}
			remove {}
		}


		/// <summary>
		/// Raised when a property on the MaskedTextBoxEx has changed
		/// </summary>
		[Description("Raised when a property on the MaskedTextBoxEx has changed")]
		[Category("MaskedTextBoxEx Events")]
		public event System.EventHandler MaskChanged;

		#endregion //Event-related members

		private MaskTokenCollection tokens;
		private bool hidePromptOnLeave;
		private bool asciiOnly;
		private bool beepOnError;
		private CultureInfo culture;
		private TextBoxSelection selection;

		private string mask = string.Empty;
		private bool includePrompt = true;
		private bool includeLiterals = true;
		private char promptChar = '_';
		private bool allowPromptAsInput = true;
		private bool allowTextChangedEvent = true;

		public MaskedTextBoxEx() : base()
		{
			tokens = new MaskTokenCollection();
			selection = new TextBoxSelection(this);
			base.AcceptsTab = false;
			this.DisableHotTracking = true;
			this.DrawBorder = true;
		}

		/// <summary>
		/// Cut, paste and clear messages are handled here instead of by the native edit control, so
		/// text from those paths is always checked against the mask before it is shown.
		/// </summary>
		protected override void WndProc(ref Message m)
		{
			if(m.Msg == WM_CUT)
			{
				OnCut();
				return;
			}
			if(m.Msg == WM_PASTE)
			{
				OnPaste();
				return;
			}
			if(m.Msg == WM_CLEAR)
			{
				OnDelete();
				return;
			}
			base.WndProc (ref m);
		}
		
		
		protected override void OnGotFocus(System.EventArgs e)
		{
			base.OnGotFocus (e);
			ApplyHidePromptOnLeave(false);
		}

		protected override void OnLostFocus(System.EventArgs e)
		{
			base.OnLostFocus (e);
			ApplyHidePromptOnLeave(false);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown (e);
			
			int start;
			int end;

			selection.Get(out start, out end);

			// With the caret at or past the last mask position there is no token to inspect, so
			// the key is left unhandled and the base control processes it, which keeps SHIFT-TAB
			// working.
			if(start >= GetMaskTrueLength())
			{
				//SHIFT-TAB fix
				e.Handled = false;
				return;
			}

			MaskToken t = tokens[start];
			// Literal and space positions cannot be edited: Delete only moves the caret forward
			// past them, and every key but an arrow is swallowed.
			if(t is LiteralToken || t is SpaceToken)
			{
				if(e.KeyCode == Keys.Delete)
				{
					MoveCaret(true);
					e.Handled = true;
					return;
				}
				else if(!IsArrowKey(e))
				{
					e.Handled = true;
					return;
				}
			}
			else if(e.KeyCode == Keys.Delete)
			{
				// Delete on an input position is routed through the '.' path of
				// HandleInputCharacter, which clears the current position and shifts the text to
				// its right one place left.
				if(!this.ReadOnly)
					HandleInputCharacter(new KeyPressEventArgs('.'));
				e.Handled = true;
			}
		}

		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			if(this.ReadOnly) return;
			
			int maxLen = GetMaskTrueLength();

			// With no mask, or a mask made only of casing characters, the base text box handles
			// the key as plain unmasked input.
			if(maxLen == 0 || this.Mask == string.Empty)
			{
				base.OnKeyPress (e);
				return;
			}
			
			char input = e.KeyChar;
			
			//IMPORTANT
			e.Handled = true;

			int curStart, curEnd;
			selection.Get(out curStart, out curEnd);

			// At or past the last input position only backspace (0x08) is still processed, so the
			// caret can step back from the end; any other key is rejected there.
			if(curStart >= maxLen && input != 0x08)
			{
				if(curStart < tokens.Count)
				{
					FireMaskInputRejected(tokens[curStart] as MaskToken, curStart);
				}
				if(this.beepOnError)
				{
					Beep();
				}
				return;
			}

			HandleInputCharacter(e);
		}

		protected override void OnTextChanged(System.EventArgs e)
		{
			// While HandleInputCharacter rewrites the text in several steps this flag is false, so
			// listeners see one TextChanged per keystroke instead of one per intermediate write.
			if(allowTextChangedEvent)
			{
				base.OnTextChanged (e);
			}
		}

		#region Events

		protected  virtual void OnMaskTokensCreated()
		{
			if(MaskTokensCreated != null)
			{
				if(tokens.Count != 0)
				{
					MaskTokensCreated(this,tokens);
					//since we call ValidateInputOutput(), then we have to result in 
					//a Text.Trim()
					ValidateOutput();
				}
			}
			this.Invalidate();
		}

		protected  virtual void OnPropertyChanged(MaskedTextBoxExProperty property)
		{
			if(MaskedTextBoxPropertyChange != null)
			{
				MaskedTextBoxPropertyChange(this,property);
			}
			this.Invalidate();
		}
		#endregion //Events

		#region Properties (Exposed)

		/// <summary>
		/// When set to true, the border is is always drawn around the MaskTextBoxEx control
		/// </summary>
		[DefaultValue(true), Localizable(true)]
		[Category("TextBoxEx Properties")]
		[Description("When set to true, the border is is always drawn around the MaskTextBoxEx control")]
		public bool DrawBorder
		{
			get
			{
				return base.DrawBorder;
			}
			set
			{
				base.DrawBorder = value;
			}
		}
		
		/// <summary>
		/// Enable or disable hot tracking
		/// </summary>
		[Category("TextBoxEx Properties")]
		[Description("Enable or disable hot tracking")]
		[Localizable(true), DefaultValue(true)]	
		public bool DisableHotTracking
		{
			get
			{
				return base.DisableHotTracking;
			}
			set
			{
				base.DisableHotTracking = value;
			}
		}
		
		/// <summary>
		/// Deactivated property
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public bool WordWrap
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Deactivated property
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public bool CanUndo
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Deactivated property
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public bool Multiline
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Deactivated property
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public int MaxLength
		{
			get
			{
				return base.MaxLength;
			}
		}

		/// <summary>
		/// Deactivated property
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public string[] Lines
		{
			get
			{
				return base.Lines;
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the <see cref="MaskedTextBoxEx"/> 
		/// raises the system beep for each user key stroke that it rejects
		/// </summary>
		[Description("Gets or sets a value indicating whether the MaskedTextBoxEx control raises the system beep for each user key stroke that it rejects")]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true)]
		[DefaultValue(false)]
		public bool BeepOnError
		{
			get
			{
				return beepOnError;
			}
			set
			{
				if(beepOnError != value)
				{
					beepOnError = value;
					OnPropertyChanged(MaskedTextBoxExProperty.BeepOnError);
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the <see cref="MaskedTextBoxEx"/> 
		/// control accepts characters outside of the ASCII character set
		/// </summary>
		[Description("Gets or sets a value indicating whether the MaskedTextBoxEx control accepts characters outside of the ASCII character set")]
		[Localizable(true)]
		[Category("MaskedTextBoxEx Properties")]
		[RefreshProperties(RefreshProperties.Repaint)]
		[DefaultValue(false)]
		public bool AsciiOnly
		{
			get
			{
				return asciiOnly;
			}
			set
			{
				if(asciiOnly != value)
				{
					asciiOnly = value;
					if(asciiOnly &&
						mask != string.Empty)
					{
						VerifyAscii();
						UpdateText();
					}
					OnPropertyChanged(MaskedTextBoxExProperty.AsciiOnly);
				}
			}
		}

		/// <summary>
		/// Deactivated property
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public bool AcceptsTab
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Gets or sets whether the user is allowed to enter the PromptChar 
		/// character into the <see cref="MaskedTextBoxEx"/> control.</summary>
		/// <remarks>The valid entry is a punctuation character.</remarks>
		[Category("MaskedTextBoxEx Properties")]
		[DefaultValue(true), Localizable(true)]
		[Description("CatBehavior")]
		public bool AllowPromptAsInput
		{
			get
			{
				return allowPromptAsInput;
			}
			set
			{
				if(allowPromptAsInput != value)
				{
					allowPromptAsInput = value;
					UpdateText();
					OnPropertyChanged(MaskedTextBoxExProperty.AllowPromptAsInput);
				}
			}
		}

		
		/// <summary>
		/// Gets or sets the character used to represent the absence of 
		/// user input
		/// </summary>
		/// <remarks>This defaults to the underscore ('_') character, 
		/// per.Net standards.</remarks>
		[Description("Gets or sets the character used to represent the absence of user input")]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true), DefaultValue('_')]
		[RefreshProperties(RefreshProperties.Repaint)]
		public char PromptChar
		{
			get
			{
				return promptChar;
			}
			set
			{
				// The change is ignored when the new prompt is '0', because '0' is also the digit
				// mask character, and when there is no mask to prompt for.
				if(promptChar != value &&
					value != NULL_CHAR && 
					mask != string.Empty)
				{
					//set output text
					string outputText = this.ReplaceChar(promptChar,value);
					promptChar = value;
					//set new text
					SetWindowText(outputText, true, true);
					OnPropertyChanged(MaskedTextBoxExProperty.PromptChar);
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether PromptChar is displayed or hidden when MaskedTextBoxEx does not have focus
		/// </summary>
		[DefaultValue(false)]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true)]
		[Description("Gets or sets a value indicating whether PromptChar is displayed or hidden when MaskedTextBoxEx does not have focus")]
		[RefreshProperties(RefreshProperties.Repaint)]
		public bool HidePromptOnLeave
		{
			get
			{
				return hidePromptOnLeave;
			}
			set
			{
				// Like the other mask-related setters, this change is ignored while the mask is
				// empty.
				if(this.hidePromptOnLeave != value && mask != string.Empty)
				{
					this.hidePromptOnLeave = value;
					ApplyHidePromptOnLeave(true);
					OnPropertyChanged(MaskedTextBoxExProperty.HidePromptOnLeave);
				}
			}
		}
		
		/// <summary>
		/// Gets or sets a value indicating whether literal characters 
		/// in the mask are included when calling the Text or OutputText properties.
		/// </summary>
		/// <remarks>This defaults to 'True'</remarks>
		[DefaultValue(true)]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true)]
		[Description("Gets or sets a value indicating whether literal characters in the mask are included when calling the Text or OutputText properties")]
		[RefreshProperties(RefreshProperties.Repaint)]
		public bool IncludeLiterals
		{
			get
			{
				return includeLiterals;
			}
			set
			{
				if(includeLiterals != value && mask != string.Empty)
				{
					includeLiterals = value;
					UpdateText();
					OnPropertyChanged(MaskedTextBoxExProperty.IncludeLiterals);
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether PromptChar is used to 
		/// represent the absence of user input 
		/// </summary>
		/// <remarks>This defaults to 'True'</remarks>
		[DefaultValue(true)]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true)]
		[Description("Gets or sets a value indicating whether PromptChar is used to represent the absence of user input")]
		[RefreshProperties(RefreshProperties.Repaint)]
		public bool IncludePrompt
		{
			get
			{
				return includePrompt;
			}
			set
			{
				if(includePrompt != value && mask != string.Empty)
				{
					includePrompt = value;
					OnPropertyChanged(MaskedTextBoxExProperty.IncludePrompt);
					
				}
			}
		}

		/// <summary>
		/// The string used for formatting the characters entered into the textbox.
		/// This defaults to System.String.Empty.
		/// </summary>
		[Description("The string used for formatting the characters entered into the textbox")]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true)]
		[RefreshProperties(RefreshProperties.Repaint)]
		public string Mask
		{
			get
			{
				return mask;
			}
			set
			{
				// A null mask is ignored rather than clearing the mask; ResetMask assigns
				// string.Empty for that.
				if( mask != value &&
					value != null)
				{
					// The stored mask is trimmed, so leading and trailing spaces never become
					// space positions.
					this.mask = value.Trim();
					// The order matters: tokens must exist before OnMaskTokensCreated and
					// ValidateOutput read them, and OutputText is formatted from the validated
					// tokens.
					CreateTokens();
					OnMaskTokensCreated();
					ValidateOutput();
					this.SelectionStart = 0;

					String outputText = OutputText;

					// The new mask text is written straight to the window without raising
					// TextChanged; MaskChanged is raised after it instead.
					SetWindowText(outputText,false,true);

					if(MaskChanged!=null)
					{
						MaskChanged(this,EventArgs.Empty);
					}
				}
			}
		}
		
		/// <summary>
		/// Notifies the UI environment to serialize this property
		/// </summary>
		/// <returns>A boolean value describing whether this property should be serialized</returns>
		private bool ShouldSerializeMask()
		{
			return mask != string.Empty;
		}

		/// <summary>
		/// Causes the UI environment to reset this property
		/// </summary>
		private void ResetMask()
		{
			this.Mask = string.Empty;
		}
        
		
		/// <summary>
		/// Gets a collection of mask token for the token-based mask of the <see cref="MaskedTextBoxEx"/> control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public MaskTokenCollection Tokens
		{
			get
			{
				return tokens;
			}
		}

		/// <summary>
		/// Gets/Sets the appropriate culture for MaskedTextBoxEx
		/// This defaults to the locale setings of the operating system
		/// </summary>
		[Browsable(false)]
		public System.Globalization.CultureInfo Culture
		{
			get
			{
				// A null culture means "follow the current thread culture", so the getter never
				// returns null and only an explicitly set culture is serialized.
				if(culture == null)
				{
					return CultureInfo.CurrentCulture;
				}
				return culture;
			}
			set
			{
				if(this.culture != value)
				{
					culture = value;
					OnPropertyChanged(MaskedTextBoxExProperty.Culture);
				}
			}
		}

		/// <summary>
		/// Notifies the UI environment whether the Culture property
		/// should be serialized
		/// </summary>
		/// <returns>A boolean value describing whether this property should be serialized</returns>
		private bool ShouldSerializeCulture()
		{
			return !(this.culture == null);
		}
		
		/// <summary>
		/// Notifies the environment to reset the Culture property
		/// </summary>
		private void ResetCulture()
		{
			this.Culture = null;
		}
		
		/// <summary>
		/// Gets or sets the characters input by the user without PromptChar or literals.
		/// </summary>
		[Description("Gets or sets the characters input by the user without PromptChar or literals")]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true)]
		[RefreshProperties(RefreshProperties.Repaint)]
		public string InputText
		{
			get
			{
				return GetFormattedText(false,false);
			}
			set
			{
				string resultText;
				bool valid = false;

				// An empty value clears every input position and counts as valid, so the box shows
				// only prompts and literals.
				if(value == string.Empty)
				{
					ClearTokens();
					valid = true;
					resultText = string.Empty;
				}
				else
				{
					valid = GetValidInput(value,out resultText, true, false);
				}

				if(valid)
				{
					string validResult = GetFormattedText(true,true);

					// When the tokens yield formatted text it replaces the validated result, so
					// the box shows prompts and literals around the input.
					if(validResult != string.Empty)
					{
						//copy the formatted text
						//includes all prompt chars and literals
						resultText = validResult;
					}

					SetWindowText(resultText,true,true);
				}
				else
				{
					// Input that fails validation clears both the window text and the token
					// characters instead of keeping a partial value.
					SetWindowText(string.Empty,true,true);
					ClearTokens();
				}
				
			}
		}
		/// <summary>
		/// Notifies the UI environment whether the InputText property
		/// should be serialized
		/// </summary>
		/// <returns>A boolean value describing whether this property should be serialized</returns>
		private bool ShouldSerializeInputText()
		{
			string s = this.InputText;
			return s != string.Empty;
		}
		/// <summary>
		/// Notifies the environment to reset the InputText property
		/// </summary>
		private void ResetInputText()
		{
			this.Text = string.Empty;
		}
		
		/// <summary>
		/// Gets the formatted text
		/// </summary>
		[Browsable(false)]
		public string OutputText
		{
			get
			{
				return GetFormattedText(this.includePrompt,this.includeLiterals);
			}
		}
		
		/// <summary>
		/// Text value on the MaskedTextBoxEx control
		/// </summary>
		[Description("Text value on the MaskedTextBoxEx control")]
		[Category("MaskedTextBoxEx Properties")]
		[Localizable(true)]
		[RefreshProperties(RefreshProperties.Repaint)]
		[Browsable(false)]
		public override string Text
		{
			get
			{
				return base.Text;
			}
			set
			{
				SetWindowText(value,true,true);
				ClearTokens();
				string resultText;
				GetValidInput(value == null ? string.Empty : value, out resultText, false, true);
				UpdateText();
			}
		}

		/// <summary>
		/// Notifies the UI environment whether the Text property
		/// should be serialized
		/// </summary>
		/// <returns>A boolean value describing whether this property should be serialized</returns>
		private bool ShouldSerializeText()
		{
			return base.Text != string.Empty;
		}

		/// <summary>
		/// Notifies the environment to reset the Text property
		/// </summary>
		private void ResetText()
		{
			Text = string.Empty;
		}
		
		/// <summary>Gets the actual user-input length of the mask</summary>
		/// <remarks>If the mask string is 526-8975, then MaxLength = 10.</remarks>
		private int GetMaskTrueLength()
		{
			int maxLength = 0;
			for(int i=0; i<mask.Length; i++)
			{
				char c = mask[i];
				bool escapeBackSlash = (c == '\\' && 
					(i+1<mask.Length && mask[i+1]=='\\'));
				if(escapeBackSlash == true)
					i++;

				bool escapeMask = (!escapeBackSlash && c == '\\' && 
					(i+1 < mask.Length && IsMaskCharacter(mask[i+1])));
				if(escapeMask == true)
					i++;

				if(!IsCasingCharacter(c))
				{
					maxLength++;
				}
			}
			return maxLength;
		}
		
		internal void FireMaskInputRejected(MaskToken token, int pos)
		{
			if(this.MaskInputRejected != null)
			{
				MaskInputRejected(token, pos);
			}
		}

		private void CreateTokens()
		{
			tokens = new MaskTokenCollection();
			if(this.Mask != string.Empty)
			{
				// MaxLength of the base box is tied to the number of mask positions, and to
				// int.MaxValue when there is no mask.
				base.MaxLength = GetMaskTrueLength();
				ParseMask();
			}
			else
			{
				base.MaxLength = int.MaxValue;
			}
		}

		private string GetFormattedText(bool includePrompt, bool includeLiterals)
		{
			return GetFormattedText(includePrompt, includeLiterals, 0, GetMaskTrueLength(), false);
		}
		
		private void SetWindowText(string text, bool raiseTextChangedEvent, bool preserveCaret)
		{
			int start = -1;

			if(preserveCaret)
			{
				start = this.SelectionStart;
			}

			if(raiseTextChangedEvent)
			{
				base.Text = text;
			}
			else
			{
				WindowsAPI.SetWindowText(Handle, text);
			}

			if(preserveCaret && start != -1)
			{
				this.SelectionStart = start;
			}

		}

		private string GetFormattedText(bool includePrompt, bool includeLiterals, int start, int length, bool forcePrompt)
		{
			// Without mask positions the text is returned as it stands.
			if(GetMaskTrueLength() == 0)
			{
				return this.Text;
			}
			
			string result = string.Empty;
			
			for(int i=start; i < start+length; i++)
			{
				char tokenInput = SPACE;

				if(includePrompt || forcePrompt)
				{
					tokenInput = promptChar;
				}

				bool tokenIsSpecial = false;

				// Positions beyond the parsed tokens are filled with the prompt, or a space when
				// no prompt is included.
				if(i < tokens.Count)
				{
					tokenInput = tokens[i].Char;
					tokenIsSpecial = this.IsSpecialToken(tokens[i]);
				}
				else
				{
					//if the production rule expects more tokens
					//return the template text
					result += tokenInput.ToString();
					continue;
				}
				
				if(includePrompt == true)
				{
					if(tokenInput == SPACE || tokenInput == promptChar)
					{
						result += PromptChar.ToString();
						continue;
					}
				}
				
				if(includeLiterals == true &&
					(tokens[i] as LiteralToken) != null)
				{
					result += tokens[i].Char.ToString();
				}
				else if(!includePrompt && !includeLiterals)
				{
					if(!tokenIsSpecial && (tokenInput != promptChar || forcePrompt))
						result += tokenInput.ToString();
				}
				else if( (forcePrompt || includePrompt) || (tokenInput != SPACE && tokenInput != promptChar)	)
				{
					//a token is true or valid if it has a trueTokenChar member set, which 
					//is only set on construction of the token
					
					if(forcePrompt || includeLiterals || !(tokens[i] as LiteralToken != null))
					{
						if(i < tokens.Count && tokens[i].OnValidate(tokenInput))
							result += tokenInput.ToString();
						else
						{
							result += tokenInput.ToString();
						}
					}
				}
			}
			return result;
		}

		private void ParseMask()
		{
			bool sawCaret = false;
			bool sawPipe = false;
			

			int tokenCount = 0;
		   
			for(int pos=0; pos<mask.Length; pos++)
			{
				char maskChar = mask[pos];

				//Do escape checking
				if(maskChar == '\\' && tokenCount < mask.Length)
				{
					// mask[pos+1] is read without a bound check, so a mask ending in a single
					// backslash throws IndexOutOfRangeException.
					char nextMaskChar = mask[pos+1];
					if(nextMaskChar == '\\')
					{
						LiteralToken badChar = new LiteralToken(this,SPACE,'\\');
						tokens.Insert(tokenCount,badChar);
						tokenCount += 1;
						pos+=1;
						continue;
					}
					if(IsMaskCharacter(nextMaskChar))
					{
						LiteralToken badChar = new LiteralToken(this,SPACE,nextMaskChar);
						tokens.Insert(tokenCount,badChar);
						tokenCount += 1;
						pos+=1;
						continue;
					}
					else
					{
						throw new Exception("Invalid Mask Input");
					}
				}

				//Check casing first
				if(maskChar == '>')
				{
					sawCaret = true;
					sawPipe = false;
				}
				if(maskChar == '<')
				{
					sawPipe = true;
					sawCaret = false;
				}
				else if(maskChar == '|')
				{
					sawCaret = false;
					sawPipe = false;
				}

				if(IsDigitToken(maskChar))
				{
					//create a digit token
					NumericToken num = null;
					if(maskChar == '0')
					{
						num = new NumericToken(this,'0');
					}
					else if(maskChar == '9')
					{
						num = new NumericToken(this,'9');
					}
					else if(maskChar == '#')
					{
						num = new NumericToken(this,'#');
					}
					tokens.Insert(tokenCount,num);
				}
				else if(IsAlphaToken(maskChar))
				{
					//create an alphabetic token
					AlphaToken al = null;
					if(maskChar=='L')
					{
						al = new AlphaToken(this,'L');
					}
					else if(maskChar=='&')
					{
						al = new AlphaToken(this,'&');
					}
					else if(maskChar=='?')
					{
						al = new AlphaToken(this,'?');
					}
					else if(maskChar=='C')
					{
						al = new AlphaToken(this,'C');
					}
					tokens.Insert(tokenCount,al);
					// The casing mode is applied when each letter token is created, so it covers
					// only the letters after the casing character.
					if(sawCaret)
						al.CaseMode = CaseMode.Upper;
					else if(sawPipe)
						al.CaseMode = CaseMode.Lower;
				}
				else if(IsAlphaNumericToken(maskChar))
				{
					//create an alphanumeric token
					//which is either of A or a
					AlphaToken al = new AlphaNumericToken(this, maskChar);
					tokens.Insert(tokenCount,al);
					if(sawCaret)
						al.CaseMode = CaseMode.Upper;
					else if(sawPipe)
						al.CaseMode = CaseMode.Lower;
				}
				else if(maskChar == '.')
				{
					DecimalToken decimalSep = new DecimalToken(this, '.');
					tokens.Insert(tokenCount,decimalSep);
				}
				else if(maskChar == ',')
				{
					//create a token to hold a group separator
					GroupToken groupSep = new GroupToken(this, ',');
					tokens.Insert(tokenCount,groupSep);
				}
				else if(maskChar == ':')
				{
					//create a token to hold a time separator (colon)
					TimeToken timeSep = new TimeToken(this, ':');
					tokens.Insert(tokenCount,timeSep);
				}
				else if(maskChar == '/')
				{
					//create a token to hold a date separator (slash)
					DateToken dateSep = new DateToken(this, '/');
					tokens.Insert(tokenCount,dateSep);
				}
				else if(maskChar == '$')
				{
					//create a token to hold a currency symbol
					CurrencyToken curSym = new CurrencyToken(this, '$');
					tokens.Insert(tokenCount,curSym);
				}
				else if(IsSpaceToken(maskChar))
				{
					//this is a literal token wo is also just
					//a space character token
					//A space character token is a valid entry
					SpaceToken token = new SpaceToken(this, SPACE);
					tokens.Insert(tokenCount,token);
				}
				else if(IsLiteralToken(maskChar) &&
					!IsCasingCharacter(maskChar))
				{
					//create a literal token
					LiteralToken literal = new LiteralToken(this, SPACE, maskChar);
					tokens.Insert(tokenCount,literal);
				}

				// Casing characters create no token, so tokenCount stays equal to the position
				// index used by tokens[] everywhere else.
				if(!IsCasingCharacter(maskChar))
					tokenCount += 1;

				//else do not increment tokenCount
			}

		}

		private void HandleInputCharacter(KeyPressEventArgs e)
		{
			int start, end;

			selection.Get(out start, out end);
			
			char input = e.KeyChar;
			
			//Capitalize/Lower the input if the token is alphabetic
			//and Capitalized, either upper or lower
			if(start < tokens.Count && 
				char.IsLetter(input))
			{
				if((tokens[start] is AlphaToken ||
					tokens[start] is AlphaNumericToken))
				{
					AlphaToken t = (AlphaToken)tokens[start];
					if(t.CaseMode == CaseMode.Upper)
					{
						input = char.ToUpper(input);
					}
					else if(t.CaseMode == CaseMode.Lower)
					{
						input = char.ToLower(input);
					}
				}
			}
			
			bool backwardDelete = IsBackSpace(e);
			int oldStart = start;
			bool modified = false;
			
			//prevent event to fire
			allowTextChangedEvent = false;
			
			//Move caret
			//backspace or left key pressed
			if(backwardDelete)
			{
				MoveCaret(false);
			}
			//we are not handling delete or left key pressed here
			else
			{
				MoveCaret(true);
			}

			selection.Get(out start, out end);

			//Value to replace for
			char nullToken = ' ';
			
			if(this.IncludePrompt)
			{
				nullToken = promptChar;
			}
			
			MaskToken token =  null;
			
			int maxTrueLength = GetMaskTrueLength();

			if(start < tokens.Count)
			{
				token = tokens[start] as MaskToken;
			}
			
			//DECIMAL
			if(e.KeyChar == '.')
			{
				// On the last position there is nothing to shift, so the character is only
				// replaced by the prompt.
				if(start == maxTrueLength-1)
				{
					//if it's the last char in the mask
					//then replace the old token char with PromptChar
					selection.SetAndReplace(start,start+1,nullToken.ToString());
					//move caret to proper location
					this.SelectionStart = start;
					modified = true;
				}
				else
				{
					//get the formatted text from current position 
					//to the end of the mask
					string rightText = GetFormattedText(false,false,start+1,maxTrueLength - start,true);
					//inject the formatted text into the masked text box
					string formattedResult = this.InjectTextFragment(start,maxTrueLength-start,rightText);
					//concatenate to the old part
					string testCandidate = (Text.Substring(0,start)) + formattedResult;
					string dummyResult=string.Empty;
					//process validation
					bool testValid = GetValidInput(testCandidate,out dummyResult,true,false);
					if(testValid)
					{
						// BeginUpdate and EndUpdate wrap the two replacements so the box repaints
						// once instead of after each step.
						WindowsAPI.BeginUpdate(Handle);
						//replace old token char
						selection.SetAndReplace(start, start+1, nullToken.ToString());
						//replace old string portion
						selection.SetAndReplace(start, start+formattedResult.Length, formattedResult);
						//move caret to proper location
						SelectionStart = start;
						//end repaint/update batch
						WindowsAPI.EndUpdate(Handle);
						this.Invalidate();
						modified = true;
					}
				}
			}
			else if(e.KeyChar == ' ')//SPACE
			{
				// A space is only inserted when some later position is still empty, because
				// inserting shifts the remaining text one place right and would otherwise drop a
				// character.
				if(IsSpaceCharacterAvailable(start))
				{
					//code is similar to the DECIMAL case above
					string rightText = GetFormattedText(false,false,
						start,maxTrueLength - start, true);

					// The same shift as the decimal case, but to the right: text from start is
					// laid back in from start+1 after the new space.
					string formattedResult = this.InjectTextFragment(start + 1, maxTrueLength - (start+1), rightText);

					string testCandidate = Text.Substring(0,start) + SPACE + formattedResult; 
					
					string dummyResult=string.Empty;

					bool testValid = GetValidInput(testCandidate, out dummyResult, true, false);

					if(testValid)
					{
						WindowsAPI.BeginUpdate(Handle);
						selection.SetAndReplace(start, start+1, nullToken.ToString());
						selection.SetAndReplace(start+1, start+1+formattedResult.Length, formattedResult);
						this.SelectionStart = start+1;
						WindowsAPI.EndUpdate(Handle);
						this.Invalidate();
						modified = true;
					}
				}
			}
			else if(backwardDelete)//BACKSPACE
			{
				// Backspace at the first position has nothing to delete.
				if(oldStart==0)
				{
					allowTextChangedEvent = true;
					return;
				}
				
				//is it a literal? then return
				MaskToken sToken = tokens[oldStart-1] as MaskToken;

				// Backspace over a literal or space position does not delete it; the text is only
				// revalidated.
				if(sToken is LiteralToken || sToken is SpaceToken)
				{
					ValidateOutput();
					allowTextChangedEvent = true;//set to true only because we're done with that
					return;
				}
				
				if(start>0)
				{
					//code is similar to the DECIMAL case above
					string rightText = GetFormattedText(false,false,start,maxTrueLength - start + 1, true);

					string formattedResult = this.InjectTextFragment(start-1,maxTrueLength - start + 1,rightText);

					string testCandidate = Text.Substring(0,start-1) + formattedResult;
					
					string dummyResult=string.Empty; 

					bool testValid = GetValidInput(testCandidate, out dummyResult, true, false);

					if(testValid)
					{
						WindowsAPI.BeginUpdate(Handle);
						selection.SetAndReplace(start-1, start+formattedResult.Length, formattedResult);
						this.SelectionStart = start-1;
						WindowsAPI.EndUpdate(Handle);
						this.Invalidate();
						modified = true;
					}
				}
			}
			else
			{
				bool ok = token.OnValidate(input);
				//if ok is true and if input != promptChar and !allowPromptAsInput, this will 
				//fail with regards to validation
				bool allowed = this.IsAllowedInput(input);

				if(allowed)
				{
					string formattedForReplacement = input.ToString();

					// A character is accepted when its token validates it, when it is the prompt
					// and prompts are allowed as input, or when it is a space.
					if(ok || ( (input==promptChar && this.allowPromptAsInput) || input==' ' ))
					{
						selection.SetAndReplace(start,start+1, formattedForReplacement);
						modified = true;
					}
					else
					{
						FireMaskInputRejected(tokens[start] as MaskToken, tokens.IndexOf(token));
						if(beepOnError)
						{
							Beep();
						}
					}
				}
				else
				{
					FireMaskInputRejected(tokens[start] as MaskToken, tokens.IndexOf(token));
					if(beepOnError)
					{
						Beep();
					}
				}
			}
			
			if(modified)
			{
				// After a change the caret moves past any literals that follow, ready for the next
				// character.
				MoveCaret(true);
			}
			
			allowTextChangedEvent = true;

			//fire the event prematurely
			//test first if text has changed
			//apply validation
			if(modified)
			{
				string resultText;
				string oldStuff = this.Text;
				// The whole text is revalidated and rewritten so token characters and window text
				// stay in step; TextChanged is raised directly when the rewrite leaves the text
				// unchanged, because setting an identical Text raises no event.
				this.GetValidInput(this.Text,out resultText,false,true);
				
				SetWindowText(resultText,true,true);
				
				if(oldStuff == resultText)
				{
					OnTextChanged(EventArgs.Empty);
				}
			}
			else
			{
				ValidateOutput();
			}

		}
		
		private void MoveCaret(bool forward)
		{
			int start,end;

			selection.Get(out start, out end);

			int maxTrueLength = GetMaskTrueLength();
			
			// Limited to the number of mask positions so the loop never indexes past the last
			// token.
			int tokensCount = maxTrueLength;
			
			if(forward)
			{
				// Forward moves skip literals and separators until an input position or the end.
				while(start < tokensCount)
				{
					MaskToken t = tokens[start];
					if(!this.IsSpecialToken(t))
						break;

					start++;
				}
			}
			else
			{
				// Backward moves skip the literals and separators before the caret, stopping at
				// position zero.
				if(start > 0)
				{
					MaskToken currentToken = tokens[start-1];
					while(start-1 >= 0 && IsSpecialToken(currentToken))
					{
						start--;
						if(start-1 >= 0)
						{
							currentToken = tokens[start-1];
						}
					}
				}
			}

			if(start < 0)
			{
				start = 0;
			}
			else if(start>tokensCount)
			{
				start = tokensCount;
			}
			
			SelectionStart = start;
			
		}

		private bool IsMaskCharacter(char c)
		{
			for(int i=0; i < MASK_CHARACTERS.Length; i++)
			{
				char mc = MASK_CHARACTERS[i];
				if(mc == c)
				{
					return true;
				}
			}
			return false;
		}
		
		private bool IsDigitToken(char c)
		{
			if(c == '0' || c=='9' || c=='#')
			{
				return true;
			}
			return false;
		}

		private bool IsLiteralToken(char c)
		{
			if(IsDigitToken(c) == false && IsSpaceToken(c)==false && 
				IsAlphaToken(c)==false && IsAlphaNumericToken(c)==false)
			{
				return true;
			}
			return false;
		}

		private bool IsSpaceToken(char c)
		{
			return c == SPACE;
		}

		private bool IsAlphaToken(char c)
		{
			if(c == 'L' || c=='&' || c=='?' || c=='C')
			{
				return true;
			}
			return false;
		}

		private bool IsAlphaNumericToken(char c)
		{
			return (c == 'A' || c=='a');
		}

		private bool IsAllowedInput(char c)
		{
			//casing chars are ignored
			//prompt char rule
			bool result = true;
			// The prompt character is refused when it may not be entered, and with AsciiOnly so is
			// anything outside printable ASCII 0x21 to 0x7E; a space fails that range too.
			if(c == promptChar && allowPromptAsInput == false)
			{
				result = false;
			}

			if(asciiOnly && !IsAscii(c))
			{
				result = false;
			}
			return result;
		}

		private bool IsArrowKey(KeyEventArgs e)
		{
			if(e.KeyCode == Keys.Left || e.KeyCode == Keys.Right ||
				e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)
			{
				return true;
			}
			return false;
		}
		
		private bool IsBackSpace(KeyPressEventArgs e)
		{
			// Backspace arrives in KeyPress as control character 0x08.
			return char.IsControl(e.KeyChar) && e.KeyChar == 0x08;
		}
		
		private bool IsSpaceCharacterAvailable(int start)
		{
			for(int i=start; i < tokens.Count; i++)
			{
				MaskToken t = tokens[i] as MaskToken;

				if(	!(t is LiteralToken) &&
					!(t is SpaceToken) )
				{
					char tokenInput = t.Char;

					if(tokenInput == SPACE || (includePrompt && tokenInput == promptChar))
					{
						return true;
					}
				}
			}
			return false;
		}

		private void ValidateOutput()
		{
			string resultText;
			this.GetValidInput(Text,out resultText, false, true);
			
			this.SetWindowText(resultText,true,true);
			
		}

		/// <summary>
		/// Walks the mask and input together: literals and separators keep their own characters and
		/// consume a matching input character when one is present, while every input position takes
		/// the next input character. With fillInvalid, rejected characters become prompts instead
		/// of being dropped.
		/// </summary>
		private bool GetValidInput(string inputText, out string resultText, bool fireInputRejectByChar, bool fillInvalid)
		{
			//invalid mask here
			//length is 0
			if(GetMaskTrueLength() == 0)
			{
				resultText = inputText;
				return true;
			}
			
			resultText = string.Empty;
			
			bool inputRejected = false;
			int failedIndex = 0;

			int inputTextCounter = 0;
			int tokenCounter = -1;

			for(int i=0; i<mask.Length; i++)
			{
				char maskChar = mask[i];
				if(IsCasingCharacter(maskChar))
					continue;
					
				//escape
				if(maskChar == '\\' && (i+1<mask.Length))
				{
					if(mask[i+1] == '\\' || IsMaskCharacter(mask[i+1]))
					{
						i++;
					}
				}

				tokenCounter++;

				char tokenInput = SPACE;
				
				// Positions left without input take the prompt, or a space when prompts are not
				// included.
				if(this.includePrompt)
				{
					tokenInput = promptChar;
				}

				MaskToken m = tokens[tokenCounter];

				//get the char
				if( inputTextCounter < inputText.Length && !IsSpecialToken(m))
				{
					tokenInput = inputText[inputTextCounter];
					inputTextCounter = inputTextCounter+1;
				}

				if(inputTextCounter < inputText.Length && IsSpecialToken(m))
				{
					if(m.Char == inputText[inputTextCounter])
					{
						inputTextCounter++;
					}
					else if(includePrompt && inputText[inputTextCounter] == this.PromptChar && m is SpaceToken)
					{
						inputTextCounter++;
					}
				}
				
				if(!IsSpecialToken(m))
				{
					m.Char = tokenInput;
				}
				if(fillInvalid || !IsCultureToken(m))
				{
					//modify alphabetic char casing
					if(tokenCounter < tokens.Count &&
						char.IsLetter(tokenInput))
					{
						if((m is AlphaToken || m is AlphaNumericToken))
						{
							AlphaToken t = (AlphaToken)tokens[tokenCounter];
							if(t.CaseMode == CaseMode.Upper)
							{
								tokenInput = char.ToUpper(tokenInput);
							}
							else if(t.CaseMode == CaseMode.Lower)
							{
								tokenInput = char.ToLower(tokenInput);
							}
							m.Char = tokenInput;
						}
					}

					//if input is invalid
					if(!m.OnValidate(tokenInput) && tokenInput != promptChar && (includePrompt || tokenInput != SPACE))
					{
						inputRejected = true;
						if(fireInputRejectByChar)
						{
							FireMaskInputRejected(m, tokenCounter);
						}
						
						failedIndex = tokenCounter;
						
						// Without fillInvalid, a rejected character is left out of the result and
						// only the failure is recorded.
						if(!fillInvalid)
						{
							continue;
						}
						
						char nullToken = ' ';
			
						if(this.includePrompt)
						{
							nullToken = promptChar;
						}

						if(IsSpecialToken(m))
						{
							if(m is SpaceToken)
							{
								resultText += nullToken.ToString();
							}
							else
							{
								resultText += m.ToString();
							}
						}
						else
						{
							resultText += nullToken;
							m.Char = nullToken;
						}
					}
					else
					{
						char nullToken = ' ';
						
						if(this.includePrompt)
						{
							nullToken = promptChar;
						}

						//if token is of class SpaceToken, replace this with a nullToken and 
						//append this to the result
						if(m is SpaceToken)
						{
							resultText += nullToken.ToString();
						}
						else
						{
							resultText += m.ToString();
						}
					}
					
					// The walk stops once all input is used, so the result may be shorter than the
					// mask.
					if(inputTextCounter == inputText.Length)
					{
						break;
					}
				}
				//do not increment tokenCounter here
				//as we reach end here, exit
			}
			
			

			// When rejections are not reported per character, only the last failed position is
			// reported, once, at the end.
			if(!fireInputRejectByChar)
				if(inputRejected)
				{
					MaskToken t = tokens[failedIndex];
					FireMaskInputRejected(t, failedIndex);
				}
			return !inputRejected;
		}
		
		/// <summary>
		/// Lays fragment over count positions from start: literal and separator positions keep
		/// their own characters, and positions past the fragment's end do too. Every position uses
		/// up one fragment character, including literal positions.
		/// </summary>
		private string InjectTextFragment(int start, int count, string fragment)
		{
			string result = string.Empty;
			
			int fragmentPos = 0;

			for(int i=start; i < start + count; i++)
			{
				char tokenInput = SPACE;
				if(fragmentPos < fragment.Length)
				{
					tokenInput = fragment[fragmentPos];
				}

				MaskToken m = tokens[i] as MaskToken;
			
				if(IsSpecialToken(m) || fragmentPos >= fragment.Length)
				{
					if(m is SpaceToken && this.includePrompt == true)
					{
						result += PromptChar.ToString();
					}
					else
					{
						result += m.ToString();
					}
					fragmentPos+=1;
				}
				else
				{
					result += tokenInput.ToString();
					fragmentPos+=1;
				}
			}

			return result;
		}

		private void VerifyAscii()
		{
			string output = this.GetFormattedText(true,true);
			StringBuilder newSB = new StringBuilder(output.Length);
			
			for(int i = 0; i < output.Length; i++)
			{
				char c = output[i];

				// Characters outside printable ASCII are replaced and the token at the same index
				// gets the prompt, or a space when the prompt is a space.
				if(IsAscii(c))
				{
					newSB.Insert(i,c);
				}
				else
				{
					newSB.Insert(i,SPACE);
					char nullChar = SPACE;
					if(promptChar != SPACE)
					{
						nullChar = promptChar;
					}
					tokens[i].Char = nullChar;
				}
			}
			SetWindowText(newSB.ToString(), true, true);
		}
		
		private string ReplaceChar(char oldChar, char newChar)
		{
			string newText = Text;
			StringBuilder sb = new StringBuilder(newText);
			
			for(int i=0; i < newText.Length; i++)
			{
				if(sb[i] == oldChar) sb[i] = newChar;
			}
			newText = sb.ToString();
			return newText;
		}
		
		private void ApplyHidePromptOnLeave(bool force)
		{
			// A forced call always runs so a changed HidePromptOnLeave shows at once; otherwise
			// prompts are only swapped at run time and only when hiding is on.
			if( ( !this.DesignMode && this.hidePromptOnLeave) || force)
			{
				if(PromptChar != SPACE)
				{
					string replacement = string.Empty;
					
					// With focus, or when hiding is being turned off, spaces become prompts again;
					// otherwise prompts become spaces.
					if(this.ContainsFocus || (force && !this.hidePromptOnLeave))
					{
						replacement = ReplaceChar(SPACE, PromptChar);
					}
					else
					{
						replacement = ReplaceChar(PromptChar, SPACE);
					}
					
					SetWindowText(replacement, true, true);

				}
			}
		}
		
		private void UpdateText()
		{

			//we're finished, if mask length == 0
			int maxTrueLength = this.GetMaskTrueLength();
			if(maxTrueLength > 0)
			{
				// forcePrompt makes every empty position show the prompt and every literal show,
				// whatever IncludePrompt and IncludeLiterals are set to.
				string testResult = GetFormattedText(true,true,0,maxTrueLength,true);
				SetWindowText(testResult,true,true);
			}
		}

		private void Beep()
		{
			WindowsAPI.MessageBeep(0);
		}
		
		private void ClearTokens()
		{
			char predicate = SPACE;
						
			if(includePrompt)
			{
				predicate = this.PromptChar;
			}

			for(int i=0; i<tokens.Count; i++)
			{
				MaskToken tok = tokens[i] as MaskToken;
				
				// Space positions always go back to a space, while other input positions take the
				// prompt, or a space when prompts are not included; literals and separators keep
				// their characters.
				if(tok is SpaceToken)
				{
					tok.Char = SPACE;
				}
				else if(!IsSpecialToken(tok))
				{
					tok.Char = predicate;
				}
			}
		}
		
		private bool IsCasingCharacter(char c)
		{
			return c == '>' || c == '<' || c == '|';
		}

		private bool IsSpecialToken(MaskToken t)
		{
			return (t is SpaceToken || t is LiteralToken ||
				t is TimeToken || t is DateToken || t is GroupToken ||
				t is CurrencyToken || t is DecimalToken);
		}

		private bool IsCultureToken(MaskToken t)
		{
			return ( t is TimeToken || t is DateToken || t is GroupToken ||
				t is CurrencyToken || t is DecimalToken);
		}

		private void OnCut()
		{
			DoCut(true);
		}
		
		private void OnDelete()
		{
			DoCut(false);
		}
		
		private void DoCut(bool placeOnClipboard)
		{
			int start, end;
			selection.Get(out start, out end);
			
			if(placeOnClipboard)
				SetClipboardText(DataFormats.UnicodeText,
					this.Text.Substring(start, end-start));

			if(this.ReadOnly) return;

			char nullToken = SPACE;
			
			if(includePrompt)
			{
				nullToken = this.PromptChar;
			}
						
			string replaceText = new string(nullToken, end - start);
			if(GetMaskTrueLength() == 0) replaceText = string.Empty;
			
			this.PasteText(replaceText);
		}

		private void OnPaste()
		{
			if(this.ReadOnly) return;
			string pasteText = string.Empty;
			try
			{
				pasteText = GetClipboardText(DataFormats.UnicodeText);
			}
			catch
			{
				return;
			}
			if(pasteText == string.Empty) return;
			
			this.PasteText(pasteText);
		}

		private static string GetClipboardText(string format)
		{
			IDataObject data = Clipboard.GetDataObject();
			if(data != null)
			{
				if(data.GetDataPresent(format))
				{
					string text = data.GetData(format) as string;
					if(text != null)
					{
						return text;
					}
				}
			}
			return string.Empty;
		}

		private static void SetClipboardText(string format, string target)
		{
			// The format argument is not used; the text is placed as a plain string and is not
			// kept after the application exits.
			Clipboard.SetDataObject(target,false);
		}
		
		private void PasteText(string pasteText)
		{
			int start, end;
			
			selection.Get(out start, out end);
			
			int maxTrueLength = GetMaskTrueLength();

			if(maxTrueLength == 0)
			{
				this.SelectedText = pasteText;
				return;
			}

			// The pasted text is laid over the mask from the caret to the end and the whole result
			// is validated; invalid paste leaves the text unchanged.
			string formattedPasteText = InjectTextFragment(start,
				maxTrueLength - start, pasteText);

			string stuffToValidate = Text.Substring(0,start) + formattedPasteText;
			string testResult;
			
			bool valid = GetValidInput(stuffToValidate, out testResult, true, false);
			
			if(valid)
			{
				WindowsAPI.BeginUpdate(Handle);
				selection.SetAndReplace(start,start+formattedPasteText.Length,formattedPasteText);
				SelectionStart = start;
				// Rewriting Text through the base setter raises TextChanged after the selection
				// replace.
				SetWindowText(Text, true, true);
				WindowsAPI.EndUpdate(Handle);
				Rectangle rec = WindowsAPI.GetWindowRect(Handle);
				rec.Location = new Point(0,0);
				RECT rt = ConversionUtil.RECTFromRectangle(rec);
				// The whole client area is invalidated and erased at once so the pasted text
				// repaints completely.
				WindowsAPI.RedrawWindow(Handle,ref rt,IntPtr.Zero,RedrawWindowFlags.Invalidate | 
					RedrawWindowFlags.Allchildren | RedrawWindowFlags.Erasenow);
			}
		}

		#endregion //Methods (Private)

		#region Helpers

		internal bool IsAscii(char c)
		{
			// Printable ASCII only, 0x21 to 0x7E; the space character 0x20 is excluded.
			return (c >= 0x21 && c <= 0x7e);
		}

		internal bool IsAsciiLetter(char c)
		{
			return (c >= 'A' && c <= 'Z') || (c >= 'a' && c <= 'z');
		}

		internal bool IsPrintableChar(char c)
		{
			return char.IsLetterOrDigit(c) ||
				char.IsPunctuation(c) || 
				char.IsSymbol(c) ||
				c == SPACE;
		}

		internal bool IsAciiAlphanumeric(char c)
		{
			return (c >= '0' && c <= '9') || (c >= 'A' && c <= 'Z') || (c >= 'a' && c <= 'z');
		}

		internal bool IsAlphanumeric(char c)
		{
			return char.IsLetter(c) || char.IsDigit(c);
		}
		#endregion //Helpers
	}
}
