using System;
using System.Collections;

namespace dramevel.bi.et.BExCommon.FormulaParser
{
	public class ParseStackEntry
	{
		public int m_state;
		public SYMBOL m_value;

		public ParseStackEntry(int iState, SYMBOL iValue)
		{
			m_state = iState;
			m_value = iValue;
		}
	}

	/// <summary>
	/// Table-driven LR parser over the tables of its Symbols. A reduce builds the node named
	/// rule_action (or rule) through the registered factories, with the reduced symbols as kids.
	/// </summary>
	public class Parser
	{
		protected Symbols m_symbols;
		protected Lexer m_lexer;
		private ArrayList m_stack = new ArrayList();

		public Parser(Symbols syms, Lexer lexer)
		{
			m_symbols = syms;
			m_lexer = lexer;
			syms.Load();
		}

		/// <summary>
		/// Parses the tokens (EOF is added after the last) and returns the root node, or an error
		/// node whose sym is the token that could not be accepted. The stack is left as it was at
		/// the error.
		/// </summary>
		public SYMBOL Parse(ArrayList iTokens)
		{
			m_stack = new ArrayList();
			m_stack.Add(new ParseStackEntry(0, null));
			int lIndex = 0;
			TOKEN lToken = NextToken(iTokens, ref lIndex);
			while (true)
			{
				ParseStackEntry lTop = (ParseStackEntry)m_stack[m_stack.Count - 1];
				if (lTop.m_state == m_symbols.acceptState && lToken is EOF)
					return lTop.m_value;
				ParserEntry lEntry = m_symbols.Find(lToken.yyname(), lTop.m_state);
				if (lEntry == null)
				{
					error lError = (m_symbols.Create("error", this) as error) ?? new error(this);
					lError.sym = lToken;
					return lError;
				}
				if (lEntry.next >= 0)
				{
					m_stack.Add(new ParseStackEntry(lEntry.next, lToken));
					lToken = NextToken(iTokens, ref lIndex);
					continue;
				}
				SYMBOL lNode = m_symbols.Create(lEntry.node + "_" + lEntry.action, this)
					?? m_symbols.Create(lEntry.node, this) ?? new SYMBOL(this);
				int lFirst = m_stack.Count - lEntry.depth;
				for (int i = lFirst; i < m_stack.Count; i++)
					lNode.kids.Add(((ParseStackEntry)m_stack[i]).m_value);
				m_stack.RemoveRange(lFirst, lEntry.depth);
				m_symbols.Action(this, lNode, lEntry.action);
				ParserEntry lGoto = m_symbols.Find(lEntry.lhs, ((ParseStackEntry)m_stack[lFirst - 1]).m_state);
				m_stack.Add(new ParseStackEntry(lGoto.next, lNode));
			}
		}

		/// <summary>The topmost parsed symbol's entry, or null when nothing was parsed.</summary>
		public ParseStackEntry GetTopOfStack()
		{
			return m_stack.Count > 1 ? (ParseStackEntry)m_stack[m_stack.Count - 1] : null;
		}

		private TOKEN NextToken(ArrayList iTokens, ref int cIndex)
		{
			if (iTokens != null && cIndex < iTokens.Count)
				return (TOKEN)iTokens[cIndex++];
			EOF lEof = new EOF(null);
			TOKEN lLast = iTokens != null && iTokens.Count > 0 ? iTokens[iTokens.Count - 1] as TOKEN : null;
			if (lLast != null && lLast.pos >= 0)
				lEof.pos = lLast.pos + lLast.yytext.Length;
			return lEof;
		}
	}
}
