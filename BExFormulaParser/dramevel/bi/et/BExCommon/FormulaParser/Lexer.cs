using System;
using System.Collections;

namespace dramevel.bi.et.BExCommon.FormulaParser
{
	/// <summary>Base of the lexers: Start sets the text, enumerating yields its tokens (without EOF).</summary>
	public class Lexer : IEnumerable
	{
		protected string yybuf = "";
		/// <summary>Position in the text where the token being made starts.</summary>
		public int yypos;
		protected int m_pos;
		protected ErrorHandler erh;

		public Lexer() : this(new ErrorHandler()) { }

		public Lexer(ErrorHandler eh)
		{
			erh = eh ?? new ErrorHandler();
		}

		public void Start(string text)
		{
			yybuf = text ?? "";
			m_pos = 0;
			yypos = 0;
		}

		/// <summary>The next token of the text, or null at its end.</summary>
		public virtual TOKEN Next()
		{
			return null;
		}

		public IEnumerator GetEnumerator()
		{
			ArrayList lTokens = new ArrayList();
			for (TOKEN lToken = Next(); lToken != null; lToken = Next())
				lTokens.Add(lToken);
			return lTokens.GetEnumerator();
		}
	}

	/// <summary>Receives the lexer's errors; the default stops lexing with a ToolsStopException.</summary>
	public class ErrorHandler
	{
		public int counter;

		public virtual void Error(int pos, string message)
		{
			counter++;
			throw new ToolsStopException(pos, message);
		}
	}

	public class ToolsStopException : Exception
	{
		public readonly int pos;

		public ToolsStopException(int iPos, string message) : base(message)
		{
			pos = iPos;
		}
	}

	/// <summary>The caller's object behind a token (a formula token of the query designer).</summary>
	public interface ITokenSource
	{
		int StartPos { get; set; }
		int EndPos { get; }
		bool HitTest(long iCursorPosition);
	}
}
