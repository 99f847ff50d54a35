/*
 * Turns formula text into tokens: Next skips white space, stores the start in yypos, picks the
 * token class from the first character, cuts yytext from that start to the scanned end and moves
 * m_pos past it. Start must set the text first, and enumerating the lexer calls Next until it
 * returns null. Characters that start no token go to the error handler.
 */
using System;
using dramevel.bi.et.BExCommon.FormulaParser;

namespace dramevel.bi.et.analyzer.FormulaParser
{
	/// <summary>
	/// Lexer of the local formula dialog: numbers (digits with an optional "."), members in single
	/// quotes (yytext keeps the quotes), function names, brackets and + - * / ^.
	/// </summary>
	public class tokens : Lexer
	{
		public tokens() { }

		public tokens(ErrorHandler erh) : base(erh) { }

		public override TOKEN Next()
		{
			while (m_pos < yybuf.Length && char.IsWhiteSpace(yybuf[m_pos]))
				m_pos++;
			if (m_pos >= yybuf.Length)
				return null;
			yypos = m_pos;
			char c = yybuf[m_pos];
			TOKEN lToken;
			int lEnd = m_pos + 1;
			// A '.' starts a number only if a digit follows, so '.5' is one NUMBER while a lone
			// '.' reaches the default case.
			if (char.IsDigit(c) || (c == '.' && lEnd < yybuf.Length && char.IsDigit(yybuf[lEnd])))
			{
				while (lEnd < yybuf.Length && char.IsDigit(yybuf[lEnd]))
					lEnd++;
				// The fraction is read only after leading digits, and only once: '1.2.3' yields
				// '1.2', then '.3' as the next NUMBER.
				if (c != '.' && lEnd < yybuf.Length && yybuf[lEnd] == '.')
					for (lEnd++; lEnd < yybuf.Length && char.IsDigit(yybuf[lEnd]); lEnd++) { }
				lToken = new NUMBER(this);
			}
			else if (c == '\'')
			{
				// IndexOf gives -1 when there is no closing quote, which makes lEnd 0; otherwise
				// lEnd lies just past the closing quote, e.g. 4 for 'Q1' starting at 0.
				lEnd = yybuf.IndexOf('\'', m_pos + 1) + 1;
				if (lEnd == 0)
				{
					erh.Error(m_pos, "member name without closing quote");
					// Reached only when the handler returns instead of throwing; the member then
					// runs to the end of the text.
					lEnd = yybuf.Length;
				}
				lToken = new MEMBER(this);
			}
			else if (char.IsLetter(c) || c == '_')
			{
				while (lEnd < yybuf.Length && (char.IsLetterOrDigit(yybuf[lEnd]) || yybuf[lEnd] == '_'))
					lEnd++;
				lToken = new FUNCTION(this);
			}
			else
			{
				switch (c)
				{
					case '(': lToken = new OPENING_BRACKET(this); break;
					case ')': lToken = new CLOSING_BRACKET(this); break;
					case '+': lToken = new PLUS(this); break;
					case '-': lToken = new MINUS(this); break;
					case '*': lToken = new TIMES(this); break;
					case '/': lToken = new BY(this); break;
					case '^': lToken = new POWER(this); break;
					default:
						erh.Error(m_pos, "unexpected character '" + c + "'");
						m_pos++;
						// When the handler returns, the bad character is skipped and lexing goes
						// on after it.
						return Next();
				}
			}
			lToken.yytext = yybuf.Substring(m_pos, lEnd - m_pos);
			m_pos = lEnd;
			return lToken;
		}
	}

	/// <summary>A formula node; the rules build its numbered subclasses.</summary>
	public class FORMULA : SYMBOL
	{
		public FORMULA(Parser yyq) : base(yyq) { }
	}

	public class NUMBER : TOKEN { public NUMBER(Lexer yyl) : base(yyl) { } }
	public class MEMBER : TOKEN { public MEMBER(Lexer yyl) : base(yyl) { } }
	public class FUNCTION : TOKEN { public FUNCTION(Lexer yyl) : base(yyl) { } }
	public class OPENING_BRACKET : TOKEN { public OPENING_BRACKET(Lexer yyl) : base(yyl) { } }
	public class CLOSING_BRACKET : TOKEN { public CLOSING_BRACKET(Lexer yyl) : base(yyl) { } }
	public class PLUS : TOKEN { public PLUS(Lexer yyl) : base(yyl) { } }
	public class MINUS : TOKEN { public MINUS(Lexer yyl) : base(yyl) { } }
	public class TIMES : TOKEN { public TIMES(Lexer yyl) : base(yyl) { } }
	public class BY : TOKEN { public BY(Lexer yyl) : base(yyl) { } }
	public class POWER : TOKEN { public POWER(Lexer yyl) : base(yyl) { } }
}
