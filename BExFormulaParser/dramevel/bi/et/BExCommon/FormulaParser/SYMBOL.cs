using System;
using System.Collections;

namespace dramevel.bi.et.BExCommon.FormulaParser
{
	/// <summary>A node of the parse tree: a reduced rule (kids hold its right-hand side) or a token.</summary>
	public class SYMBOL
	{
		public ObjectList kids = new ObjectList();

		public SYMBOL(Parser yyp) { }

		protected SYMBOL() { }

		/// <summary>The grammar symbol this node stands for; by default its class name.</summary>
		public virtual string yyname()
		{
			return GetType().Name;
		}
	}

	/// <summary>A terminal symbol handed from the lexer (or the caller) to the parser.</summary>
	public class TOKEN : SYMBOL
	{
		public string yytext = "";
		/// <summary>Start of the token in the lexer's input; -1 when the token was not lexed from text.</summary>
		public int pos = -1;
		/// <summary>The caller's object this token was made from.</summary>
		public object TokenSource;

		public TOKEN(Lexer yyl)
		{
			if (yyl != null)
				pos = yyl.yypos;
		}
	}

	/// <summary>The end of the input.</summary>
	public class EOF : TOKEN
	{
		public EOF(Lexer yyl) : base(yyl) { }

		public override string yyname()
		{
			return "EOF";
		}
	}

	/// <summary>Result of a failed parse; sym is the token the parser could not accept (EOF when input ran out).</summary>
	public class error : SYMBOL
	{
		public SYMBOL sym;

		public error(Parser yyp) : base(yyp) { }
	}

	/// <summary>The kids of a node in input order; Top is the last one.</summary>
	public class ObjectList : IEnumerable
	{
		private readonly ArrayList mItems = new ArrayList();

		public int Count
		{
			get { return mItems.Count; }
		}

		public object this[int index]
		{
			get { return mItems[index]; }
		}

		public object Top
		{
			get { return mItems.Count == 0 ? null : mItems[mItems.Count - 1]; }
		}

		public void Add(object item)
		{
			mItems.Add(item);
		}

		public IEnumerator GetEnumerator()
		{
			return mItems.GetEnumerator();
		}
	}
}
