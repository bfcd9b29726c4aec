using System;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// One position of a MaskedTextBoxEx mask. Char is the character the position holds: what
	/// was typed for an input position, the fixed character for a literal or separator.
	/// OnValidate tells whether a character may go into the position; ToString gives the text the
	/// position shows.
	/// </summary>
	public abstract class MaskToken
	{
		protected MaskedTextBoxEx owner;
		protected char maskChar;
		private char tokenChar = ' ';

		protected MaskToken(MaskedTextBoxEx owner, char maskChar)
		{
			this.owner = owner;
			this.maskChar = maskChar;
		}

		public char Char
		{
			get { return tokenChar; }
			set { tokenChar = value; }
		}

		public abstract bool OnValidate(char c);

		public override string ToString()
		{
			return tokenChar.ToString();
		}

		/// <summary>
		/// A letter, ASCII only when the owner asks for it.
		/// </summary>
		protected bool IsLetter(char c)
		{
			return owner.AsciiOnly ? owner.IsAsciiLetter(c) : char.IsLetter(c);
		}

		protected bool IsDigit(char c)
		{
			return c >= '0' && c <= '9' || (!owner.AsciiOnly && char.IsDigit(c));
		}
	}

	/// <summary>
	/// '0' takes a digit; '9' a digit or a space; '#' a digit, a space, '+' or '-'.
	/// </summary>
	public class NumericToken : MaskToken
	{
		public NumericToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		public override bool OnValidate(char c)
		{
			if (IsDigit(c))
				return true;
			if (maskChar == '9')
				return c == ' ';
			if (maskChar == '#')
				return c == ' ' || c == '+' || c == '-';
			return false;
		}
	}

	/// <summary>
	/// 'L' takes a letter; '?' a letter or a space; '&amp;' any character but a space; 'C' any
	/// character. CaseMode turns letters to upper or lower case.
	/// </summary>
	public class AlphaToken : MaskToken
	{
		private CaseMode caseMode = CaseMode.None;

		public AlphaToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		public CaseMode CaseMode
		{
			get { return caseMode; }
			set { caseMode = value; }
		}

		public override bool OnValidate(char c)
		{
			switch (maskChar)
			{
				case 'L':
					return IsLetter(c);
				case '?':
					return IsLetter(c) || c == ' ';
				case '&':
					return c != ' ' && IsCharacter(c);
				default:
					return IsCharacter(c);
			}
		}

		private bool IsCharacter(char c)
		{
			return owner.AsciiOnly ? owner.IsAscii(c) || c == ' ' : owner.IsPrintableChar(c);
		}
	}

	/// <summary>
	/// 'A' takes a letter or a digit; 'a' a letter, a digit or a space.
	/// </summary>
	public class AlphaNumericToken : AlphaToken
	{
		public AlphaNumericToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		public override bool OnValidate(char c)
		{
			bool alphanumeric = owner.AsciiOnly ? owner.IsAciiAlphanumeric(c) : owner.IsAlphanumeric(c);
			return alphanumeric || (maskChar == 'a' && c == ' ');
		}
	}

	/// <summary>
	/// A fixed character of the mask; only that character fits it.
	/// </summary>
	public class LiteralToken : MaskToken
	{
		public LiteralToken(MaskedTextBoxEx owner, char maskChar, char literal) : base(owner, maskChar)
		{
			Char = literal;
		}

		public override bool OnValidate(char c)
		{
			return c == Char;
		}
	}

	/// <summary>
	/// A space of the mask, kept as a space.
	/// </summary>
	public class SpaceToken : MaskToken
	{
		public SpaceToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		public override bool OnValidate(char c)
		{
			return c == ' ';
		}
	}

	/// <summary>
	/// A separator or symbol the owner's culture gives; it shows the culture's text and Char is
	/// its first character.
	/// </summary>
	public abstract class CultureToken : MaskToken
	{
		protected CultureToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
			Char = Symbol[0];
		}

		protected abstract string Symbol { get; }

		public override bool OnValidate(char c)
		{
			return c == Char;
		}

		public override string ToString()
		{
			return Symbol;
		}
	}

	public class DecimalToken : CultureToken
	{
		public DecimalToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		protected override string Symbol
		{
			get { return owner.Culture.NumberFormat.NumberDecimalSeparator; }
		}
	}

	public class GroupToken : CultureToken
	{
		public GroupToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		protected override string Symbol
		{
			get { return owner.Culture.NumberFormat.NumberGroupSeparator; }
		}
	}

	public class TimeToken : CultureToken
	{
		public TimeToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		protected override string Symbol
		{
			get { return owner.Culture.DateTimeFormat.TimeSeparator; }
		}
	}

	public class DateToken : CultureToken
	{
		public DateToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		protected override string Symbol
		{
			get { return owner.Culture.DateTimeFormat.DateSeparator; }
		}
	}

	public class CurrencyToken : CultureToken
	{
		public CurrencyToken(MaskedTextBoxEx owner, char maskChar) : base(owner, maskChar)
		{
		}

		protected override string Symbol
		{
			get { return owner.Culture.NumberFormat.CurrencySymbol; }
		}
	}
}
