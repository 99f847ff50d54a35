using System;
using System.Collections;
using System.IO;

namespace dramevel.bi.et.BExDiff
{
	/// <summary>
	/// Internal constants
	/// </summary>
	class BExDiffConst
	{
		/// <summary>
		/// The minimal length of a match.
		/// </summary>
		public const int MINMATCH=-2;
	}

	/// <summary>
	/// A non empty section in a string. 
	/// </summary>
	public class Section
	{
		/// <summary>
		/// Start position.
		/// </summary>
		public int Start;
		/// <summary>
		/// End position. 
		/// </summary>
		public int End;
		/// <summary>
		/// True, when is length is less than or equal to 0.
		/// </summary>
		public bool IsEmpty
		{
			get
			{
				// A section whose End is before Start is empty; the default section [-1,-2] has
				// length 0.
				return Length <= 0;
			}
		}
		/// <summary>
		/// The length of a section, which is End-Start+1.
		/// </summary>
		public int Length
		{
			get
			{
				// End is inclusive, so [3,5] has length 3.
				return End-Start+1;
			}
			set
			{
				// Setting a length keeps Start and moves End; a length of 0 makes End = Start - 1.
				End = Start + value - 1;
			}
		}

		/// <summary>
		/// String representation
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			return "["+Start+','+End+"]";
		}

		/// <summary>
		/// Construktor
		/// </summary>
		/// <param name="start">start</param>
		/// <param name="end">end</param>
		public Section(int start, int end)
		{
			Start = start;
			End = end;
		}

		public Section()
		{
			Start = -1;
			// With MINMATCH = -2 this gives length -2 - (-1) + 1 = 0, so a new Section is empty.
			End = BExDiffConst.MINMATCH;
		}
		public Section(Section n)
		{
			Start = n.Start;
			End = n.End;
		}

	}

	/// <summary>
	/// A match of two equal or different sections in two strings strings. 
	/// </summary>
	public class Match 
	{
		/// <summary>
		/// Indicates, whether sections are equal or different.
		/// </summary>
		public bool match = true;
		/// <summary>
		///  Section in the first string.
		/// </summary>
		public Section A = new Section();
		/// <summary>
		/// Section in the second string.
		/// </summary>
		public Section B = new Section();
	
		/// <summary>
		/// Construktor for equal sections in two strings.
		/// </summary>
		/// <param name="iA"></param>
		/// <param name="iB"></param>
		public Match(Section iA, Section iB)
		{
			// The sections are stored by reference, not copied, and match keeps its default of
			// true.
			A = iA; 
			B = iB;
		}

		/// <summary>
		/// Construktor for different sections in two strings.
		/// </summary>
		/// <param name="match">true, if sections are equal, fase otherwise.</param>
		/// <param name="iA"></param>
		/// <param name="iB"></param>
		public Match(bool match, Section iA, Section iB)
		{
			this.match = match;
			A = iA; 
			B = iB;
		}

		/// <summary>
		/// Construktor for irrelevant sections.
		/// </summary>
		public Match()
		{
			A = new Section();
			B = new Section();
		}

		/// <summary>
		/// Copy constructor
		/// </summary>
		/// <param name="m">match to copy</param>
		internal Match(Match m)
		{
			// Deep copy so that shrinking the clone leaves the original's sections unchanged.
			A = new Section(m.A);
			B = new Section(m.B);
			match = m.match;
		}

		/// <summary>
		/// Clones a Match
		/// </summary>
		/// <returns>cloned copy</returns>
		public Match Clone()
		{
			Match n = new Match(this);
			return n;
		}

		/// <summary>
		/// Swaps A and B.
		/// </summary>
		/// <returns>itself</returns>
		public Match Rotate()
		{
			// Swaps the stored references without copying the sections.
			Section T = A;
			A = B;
			B = T;
			return this;
		}
		/// <summary>
		/// Diff out as a comparison String in plain text.
		/// </summary>
		/// <param name="tw">The writer to write to.</param>
		/// <param name="s1">s1</param>
		/// <param name="s2">s2</param>	
		public void DiffOut(string s1, string s2, TextWriter tw)
		{
			tw.WriteLine(match ? "match" : "mismatch");
			
			if (A.IsEmpty)
			{
				tw.WriteLine("A----");
			}
			else
			{
				// A.Start and A.Length index s1 directly, so s1 must be the string the sections
				// were computed on.
				tw.WriteLine("A:"+s1.Substring(A.Start, A.Length)+" ["+A.Start+','+A.End+','+A.Length+"]");
			} 
			if (B.IsEmpty)
			{
				tw.WriteLine("B----");
			}
			else
			{
				tw.WriteLine("B:"+s2.Substring(B.Start, B.Length)+" ["+B.Start+','+B.End+','+B.Length+"]");				
			}
		}
		/// <summary>
		/// Diffout in html format.
		/// </summary>
		/// <param name="tw">The writer to write to.</param>
		/// <param name="s1">s1</param>
		/// <param name="s2">s2</param>	
		public void DiffOutHTML(string s1, string s2, TextWriter tw)
		{	
			tw.WriteLine("<tr>");
			// The class name is match or mismatch, so a stylesheet can colour the two kinds of
			// row.
			tw.Write("<td class="+( match ? "\"match\"" : "\"mismatch\"")+">");
			if (A.IsEmpty)
			{
				tw.WriteLine("A----");
			}
			else
			{
				// HtmlEncode keeps the text from being read as markup inside the table cell.
				tw.WriteLine("A:"+System.Web.HttpUtility.HtmlEncode(s1.Substring(A.Start, A.Length))+" ["+A.Start+','+A.End+','+A.Length+"]");
			} 
			tw.Write("</td>");
			tw.Write("<td class="+( match ? "\"match\"" : "\"mismatch\"")+">");
			if (B.IsEmpty)
			{
				tw.WriteLine("B----");
			}
			else
			{
				tw.WriteLine("B:"+System.Web.HttpUtility.HtmlEncode(s2.Substring(B.Start, B.Length))+" ["+B.Start+','+B.End+','+B.Length+"]");				
			}
			tw.Write("</td>");
			tw.WriteLine("</tr>");
		}

		/// <summary>
		/// Shrinks a match. Should not be used 
		/// </summary>
		/// <param name="cs1">first string.</param>
		/// <param name="cs2">second string.</param>
		internal void ShrinkMoveStart(CollapsedString cs1, CollapsedString cs2)
		{
			// st1 and st2 are computed but not read.
			string st1 = cs1.str.Substring(A.Start, A.Length);
			string st2 = cs2.str.Substring(B.Start, B.Length);
			// If both sections already begin at a line start, nothing is moved.
			if (cs1.IsStartOfLine(A.Start) && cs2.IsStartOfLine(B.Start))
			{
				return;
			}
			// Moves both starts forward in step until both sit at a line start in their collapsed
			// strings, or one section becomes empty.
			while ((A.IsEmpty || B.IsEmpty) ==false && !(cs1.IsStartOfLine(A.Start) && cs2.IsStartOfLine(B.Start)))
			{
				A.Start++;
				B.Start++;
			}
			// A match that shrank to nothing is marked as a mismatch.
			if (A.IsEmpty|| B.IsEmpty)
			{
				match = false;
			}
		}
		/// <summary>
		/// Shrinks a match. Should not be used.
		/// </summary>
		/// <param name="cs1">first string.</param>
		/// <param name="cs2">second string.</param>
		internal void ShrinkMoveEnd(CollapsedString cs1, CollapsedString cs2)
		{
			if (match == false)
			{
				return;
			}
			if (cs1.IsEndOfLine(A.End) && cs2.IsEndOfLine(B.End))
			{
				return;
			}
			// Moves both ends back in step until both sit at a line end.
			while ((A.IsEmpty || B.IsEmpty) ==false && !(cs1.IsEndOfLine(A.End) && cs2.IsEndOfLine(B.End)))
			{
				A.End --;
				B.End --;
			}
			if (A.IsEmpty || B.IsEmpty)
			{
				match = false;
			}
		}

		/// <summary>
		/// Shrinks a match. Should be used by all means. 
		/// </summary>
		/// <param name="cs1">first string.</param>
		/// <param name="cs2">second string.</param>
		internal void Shrink(CollapsedString cs1, CollapsedString cs2)
		{
			// Start is trimmed before End, and End is skipped if trimming Start already emptied
			// the match.
			if (match)
			{
				this.ShrinkMoveStart(cs1,cs2);
				if(match == false)
					return;
				this.ShrinkMoveEnd(cs1,cs2);
				if(match == false)
					return;
			}
		}
	} 

	/// <summary>
	/// A comparion for sorting. Not used.
	/// </summary>
	public class MatchComparer : IComparer  
	{
		/// <summary>
		/// Compares to sections.
		/// </summary>
		/// <param name="a"></param>
		/// <param name="b"></param>
		/// <returns></returns>
		public int Compare(object a,object b) 
		{
			// Orders matches by the length of their A section only.
			if (((Match)a).A.Length > ((Match)b).A.Length )
			{
				return 1;
			}
			else if (((Match)a).A.Length == ((Match)b).A.Length )
			{
				return 0;
			}
			else
			{
				return -1;
			}
		}
	}

	/// <summary>
	/// Node in the tree.
	/// </summary>
	public class Node
	{
		/// <summary>
		/// The match in this node.
		/// </summary>
		public Match tail;
		/// <summary>
		/// The match in this node.
		/// </summary>
		public Match mid;
		/// <summary>
		/// Children below.
		/// </summary>
		public Node before;
		/// <summary>
		/// Children above.
		/// </summary>
		public Node after;

		/// <summary>
		/// Rotates the tree by rotating all matches.
		/// </summary>
		/// <returns></returns>
		public Node Rotate()
		{
			// Rotate swaps A and B in place and returns the same object, so these assignments
			// leave the references unchanged.
			if (mid != null)
			{
				mid = mid.Rotate();
			}
			if (before != null)
			{
				before = before.Rotate();
			}
			if (after != null)
			{
				after = after.Rotate();
			}
			if (tail != null)
			{
				tail = tail.Rotate();
			}
			return this;
		}

		/// <summary>
		///  Constructor
		/// </summary>
		public Node()
		{}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="u">Match</param>
		public Node(Match u)
		{
			mid = u;
		}

		/// <summary>
		/// Diff output.
		/// </summary>
		/// <param name="s1">string 1</param>
		/// <param name="s2">string 2</param>
		/// <param name="tw">The writer to write to.</param>
		/// <returns></returns>
		public void DiffOut(string s1, string s2, TextWriter tw)
		{
			// Writes in order: before, mid, after, then tail.
			if (before != null)
			{
				before.DiffOut(s1, s2, tw);
			}
			if (mid != null)
			{
				mid.DiffOut(s1, s2, tw);
			}
			if (after != null)
			{
				after.DiffOut(s1, s2, tw);
			}
			if (tail != null)
			{
				tail.DiffOut(s1, s2,tw);
			}
		}

		/// <summary>
		/// Writes a html comparison
		/// </summary>
		/// <param name="s1">string 1</param>
		/// <param name="s2">string 2</param>
		/// <param name="tw">Where to write.</param>
		/// <returns></returns>
		public void DiffOutHTML(string s1, string s2, TextWriter tw)
		{
			if (before != null)
			{
				before.DiffOutHTML(s1, s2, tw);
			}
			if (mid != null)
			{
				mid.DiffOutHTML(s1, s2, tw);
			}
			if (after != null)
			{
				after.DiffOutHTML(s1, s2, tw);
			}
			if (tail != null)
			{
				tail.DiffOutHTML(s1, s2,tw);
			}
		}
	} // End of Node

	/// <summary>
	/// Maps a line of the collapsed string to the original: pos/end index the collapsed text,
	/// truepos/trueend index the original text.
	/// </summary>
	public struct Stringpos
	{
		/// <summary>
		/// Pos in original string.
		/// </summary>
		public int truepos;
		/// <summary>
		/// Line No comparable to notepad (starts with 1)
		/// </summary>
		public int line;
		public int pos;
		public int trueend;
		public int end;
		public override string ToString()
		{
			return line+":["+pos+','+end+"]=>("+truepos.ToString()+','+trueend.ToString()+')';
		}
	}

	/// <summary>
	/// Holds a text with all whitespace and NUL characters removed, plus a table of line starts to
	/// map collapsed positions back to lines and original offsets.
	/// </summary>
	public class CollapsedString
	{
		public System.Collections.Hashtable pos2Stringpos = new System.Collections.Hashtable();
		public System.Collections.Hashtable line2Stringpos = new System.Collections.Hashtable();
		public System.Collections.ArrayList positions = new System.Collections.ArrayList();
		public string str;
		protected String otruestring;

		public Stringpos ByPos(int pos)
		{
			return (Stringpos) pos2Stringpos[pos];
		}

		public Stringpos ByLine(int line)
		{
			return (Stringpos) line2Stringpos[line];
		}

		protected void Add(Stringpos nxt)
		{
			// Several empty lines share one collapsed pos; only the last one is kept in
			// pos2Stringpos, while positions records the pos once for each line.
			if (pos2Stringpos.ContainsKey(nxt.pos))
			{
				pos2Stringpos.Remove(nxt.pos);
			}
			pos2Stringpos.Add(nxt.pos, nxt);
			if (line2Stringpos.ContainsKey(nxt.line))
			{
				line2Stringpos.Remove(nxt.line);
			}
			line2Stringpos.Add(nxt.line, nxt);
			positions.Add(nxt.pos);
		}

		public CollapsedString(string s)
		{
			truestring = s;
		}

		public string truestring
		{
			get{return otruestring;}

			set
			{
				otruestring = value;

				pos2Stringpos.Clear();
				line2Stringpos.Clear();
				positions.Clear();

				int j;
				StringWriter c = new StringWriter();
				int line = 0;
				int pos = 0;
				Stringpos stringpos = new Stringpos();
				stringpos.line = 0;
				stringpos.pos = 0;
				stringpos.truepos = 0;

				for (j = 0; j < otruestring.Length; j++)
				{
					char k = otruestring[j];
					if (k == '\n')
					{
						// A fresh Stringpos has pos 0, never -1, so every line is recorded.
						if (stringpos.pos != -1)
						{
							stringpos.end = pos-1;
							// For "ab\ncd" the first line gets trueend 1 and end 1, and the next
							// line starts at truepos 3 and collapsed pos 2.
							stringpos.trueend = j-1;
							Add(stringpos);
						}
						stringpos = new Stringpos();
						stringpos.pos = pos;
						stringpos.truepos = j+1;
						// Line numbers start at 0 here.
						stringpos.line = ++line;
					}
					else if (char.IsWhiteSpace(k) || k == (char)0)
					{
					}
					else
					{
						c.Write(k);
						pos++;
					}
				}
				// Closes the final line, which has no newline after it; with empty input this adds
				// line 0 as [0,-1].
				stringpos.trueend = j-1;
				stringpos.line = line;
				stringpos.end = pos-1;
				Add (stringpos);
				str = c.GetStringBuilder().ToString();
			}
		}
		
		public bool IsEndOfLine(int pos)
		{
			// A position ends a line if it is the last character or the next position starts a
			// line.
			return pos == str.Length-1 || pos2Stringpos.ContainsKey(pos+1);
		}

		public bool IsStartOfLine(int pos)
		{
			return  pos2Stringpos.ContainsKey(pos);
		}

		public Stringpos LowerStringpos(int pos)
		{
			int r = 0;
			// positions is in ascending order, so the last entry not past pos is the start of
			// pos's line; if none is found, 0 is used.
			foreach (int i in positions)
			{
				if (i <= pos)
				{
					r = i;
				}
				if (i >= pos)
				{
					break;
				}
			}
			return (Stringpos) pos2Stringpos[r];
		}

		public int Pos2Line(int pos)
		{		
			return LowerStringpos(pos).line;
		}

		public int Pos2Linepos(int pos)
		{			
			Stringpos stringpos = LowerStringpos(pos);
			// Returns how many original characters, whitespace included, must be passed from the
			// line's start to cover pos - linestart non-whitespace characters.
			return CountNonEmpty(stringpos.truepos, pos-stringpos.pos );
		}

		public int Pos2Truepos(int pos)
		{			
			Stringpos	stringpos = LowerStringpos(pos);
			return stringpos.truepos + CountNonEmpty(stringpos.truepos, pos-stringpos.pos );
		}

		public int CountNonEmpty(int tpstart, int len)
		{	
			int counter = 0;

			int i;
			// Stops at the end of the original text, so the result can be less than needed for
			// positions past the end.
			for (i = tpstart; i< otruestring.Length && counter < len ; i++)
			{
				if (char.IsWhiteSpace(otruestring[i]) == false)
				{
					counter ++;
				}
			}
			return i - tpstart;
		}

		public void WriteSection(TextWriter tw, int po)
		{
			Stringpos r = (Stringpos)pos2Stringpos[po];
			tw.Write(r+" "+otruestring.Substring(r.truepos, r.trueend-r.truepos+1)+">"+str.Substring(r.pos, r.end-r.pos+1)+"<");
			tw.WriteLine(" ");
		}

		public String GetLine(int i)
		{
			Stringpos r = (Stringpos) line2Stringpos[i];
			return otruestring.Substring(r.truepos, r.trueend-r.truepos+1);
		}

		public String GetLinenbsp(int i)
		{
			String h = GetLine(i);
			h = System.Web.HttpUtility.HtmlEncode(h); 
			// Spaces become &nbsp; so HTML keeps runs of spaces visible.
			return h.Replace(" ","&nbsp;"); 
		}

		public int GetLineNo(Section s)
		{
			return Pos2Line(s.Start);
		}

		public int NoLines(Section s)
		{
			if (s.IsEmpty)
			{
				return 0;
			}
			// Counts inclusive, so a section within one line gives 1.
			return Pos2Line(s.End)-Pos2Line(s.Start)+1;
		}

		public void WriteLineIndex(TextWriter tw, Section A)
		{
			tw.Write("["+A.Start+','+A.End+"]=>("+(IsStartOfLine(A.Start) ? "^" : "")+(IsEndOfLine(A.Start) ? "$" : "")+Pos2Line(A.Start)+','+Pos2Linepos(A.Start)+','+Pos2Truepos(A.Start)+
				")+("+(IsEndOfLine(A.End) ? "$" : "")+(IsStartOfLine(A.End) ? "^" : "")+Pos2Line(A.End)+','+Pos2Linepos(A.End)+','+Pos2Truepos(A.End)+")");
		}

		public void WriteLines(TextWriter tw, Section A)
		{
			int i;
			// Pos2Line is called again on every loop iteration.
			for (i = Pos2Line(A.Start); i <= Pos2Line(A.End); i ++)
			{
				tw.WriteLine(i+":"+GetLine(i));
			}
		}

		public void ShrinkSection(Section a)
		{
			int startnew=0;
			int endnew=0;
			bool first = true;
			// Snaps End to the last line start before it; Start is kept if a line start follows
			// it, or else becomes the first line start before it.
			foreach (int i in positions)
			{
				if (i < a.End)
				{
					endnew=i;
				}
				if (i < a.Start)
				{
					if (first)
					{
						startnew=i;
					}
				}
				if (i > a.Start)
				{
					if (first)
					{
						first = false;
						startnew = a.Start;
					}
				}
			}
			a.End = endnew;
			a.Start = startnew;
		}
	}
} // End of namespace BExDiff
