using System;
using System.Collections;

namespace dramevel.bi.et.BExCommon.FormulaParser
{
	public delegate object SCreator(Parser yyp);

	/// <summary>Registers the creator of the nodes named name with the grammar's Symbols.</summary>
	public class Sfactory
	{
		public Sfactory(Symbols syms, string name, SCreator creator)
		{
			syms.types[name] = creator;
		}
	}

	/// <summary>One cell of the parse table: a shift (or goto) to next, or a reduce of depth symbols to lhs.</summary>
	internal class ParserEntry
	{
		public int next = -1;
		public int depth;
		public string lhs;
		public string node;
		public int action;
	}

	/// <summary>
	/// The grammar of a generated parser. The subclass fills arr with its serialized tables: a version
	/// string, the start symbol, the accept state, the states by number, and per symbol name the
	/// entries by state number. Objects are numbered from 101 in order of appearance; a number seen
	/// before refers back to that object. Values: 0 null, 1 n int, 2 b bool, then id with 4 (string of
	/// UTF-16 bytes), 5 (hashtable: count, key/value pairs) or a record tag with its fields.
	/// </summary>
	public class Symbols
	{
		protected int[] arr;
		internal Hashtable types = new Hashtable();
		private Hashtable mEntries;
		internal int acceptState;

		public virtual object Action(Parser yyq, SYMBOL yysym, int yyact)
		{
			return null;
		}

		internal SYMBOL Create(string name, Parser yyp)
		{
			SCreator lCreator = (SCreator)types[name];
			return lCreator == null ? null : (SYMBOL)lCreator(yyp);
		}

		internal ParserEntry Find(string symbol, int state)
		{
			Hashtable lRow = (Hashtable)mEntries[symbol];
			return lRow == null ? null : (ParserEntry)lRow[state];
		}

		internal void Load()
		{
			if (mEntries != null)
				return;
			TableReader lReader = new TableReader(arr);
			ArrayList lTop = new ArrayList();
			while (!lReader.AtEnd)
				lTop.Add(lReader.Read());
			acceptState = (int)((Record)lTop[2]).f[0];
			Hashtable lEntries = new Hashtable();
			foreach (DictionaryEntry lSymbol in (Hashtable)lTop[4])
			{
				Hashtable lRow = new Hashtable();
				foreach (DictionaryEntry lCell in (Hashtable)((Record)lSymbol.Value).f[1])
					lRow[lCell.Key] = ToEntry((Record)lCell.Value);
				lEntries[lSymbol.Key] = lRow;
			}
			mEntries = lEntries;
		}

		private static ParserEntry ToEntry(Record iCell)
		{
			ParserEntry lEntry = new ParserEntry();
			if (iCell.tag == TableReader.Shift)
			{
				lEntry.next = (int)((Record)iCell.f[1]).f[0];
			}
			else
			{
				Record lRule = (Record)iCell.f[0];
				lEntry.node = ((string)lRule.f[0]).TrimStart('%');
				lEntry.lhs = (string)((Record)lRule.f[2]).f[0];
				lEntry.depth = (int)iCell.f[1];
				lEntry.action = (int)((Record)iCell.f[2]).f[0];
			}
			return lEntry;
		}

		private class Record
		{
			public int tag;
			public object[] f;
		}

		private class TableReader
		{
			public const int Rule = 14, Shift = 15, Reduce = 16, State = 17, SymbolInfo = 18, Symbol = 19, Action = 21, EndSymbol = 22;
			private static readonly Hashtable sFieldCounts = new Hashtable {
				{ Rule, 4 }, { Shift, 2 }, { Reduce, 3 }, { State, 3 }, { SymbolInfo, 2 }, { Symbol, 2 }, { Action, 1 }, { EndSymbol, 2 } };
			private readonly int[] a;
			private int p;
			private int mNextId = 101;
			private readonly Hashtable mObjects = new Hashtable();

			public TableReader(int[] iArr)
			{
				a = iArr;
			}

			public bool AtEnd
			{
				get { return p >= a.Length; }
			}

			public object Read()
			{
				int x = a[p++];
				if (x == 0)
					return null;
				if (x == 1)
					return a[p++];
				if (x == 2)
					return a[p++] != 0;
				if (x < mNextId)
					return mObjects[x];
				if (x != mNextId)
					throw new FormatException("table: unexpected object " + x + " at " + (p - 1));
				mNextId++;
				int lTag = a[p++];
				if (lTag == 4)
				{
					int lBytes = a[p++];
					char[] lChars = new char[lBytes / 2];
					for (int i = 0; i < lChars.Length; i++)
						lChars[i] = (char)(a[p + 2 * i] | (a[p + 2 * i + 1] << 8));
					p += lBytes;
					string lText = new string(lChars);
					mObjects[x] = lText;
					return lText;
				}
				if (lTag == 5)
				{
					Hashtable lTable = new Hashtable();
					mObjects[x] = lTable;
					int lCount = a[p++];
					for (int i = 0; i < lCount; i++)
					{
						object lKey = Read();
						lTable[lKey] = Read();
					}
					return lTable;
				}
				if (!sFieldCounts.ContainsKey(lTag))
					throw new FormatException("table: unknown tag " + lTag + " at " + (p - 1));
				Record lRecord = new Record { tag = lTag, f = new object[(int)sFieldCounts[lTag]] };
				mObjects[x] = lRecord;
				for (int i = 0; i < lRecord.f.Length; i++)
					lRecord.f[i] = Read();
				return lRecord;
			}
		}
	}
}
