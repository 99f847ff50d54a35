/*
 * Compares two strings by splitting them into a binary tree of matched and mismatched ranges, then
 * writes the result as text or HTML. MatchStrings first strips a common suffix and prefix.
 * MatchString then recurses: MatchMid picks one shared block inside the remaining ranges, and the
 * parts before and after that block are compared the same way. BExDiffCollapsed runs this
 * comparison on the CollapsedString forms of two texts, copies the tree with each match shrunk
 * through both CollapsedStrings, and flattens the copy into MatchSequence, an ordered list of gaps
 * and matches that the line-oriented HTML writers walk. The tree in head and the strings mC1 and
 * mC2 are shared state, so MatchStrings (or MatchLineStrings) must run before any output or
 * counting call.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Collections;

namespace dramevel.bi.et.BExDiff{
	public class BExDiffString{
		public enum LookType{After=1,Before=2,Mid=3};

		/// <summary>
		/// The path assigned here never reaches output, because field initializers run before the
		/// static constructor, which replaces it with the style block.
		/// </summary>
		internal static string cDIFFHEADMime="c:/winnt/bw/temp/bexdiffhead.htm";

    static BExDiffString() {
      // Style sheet and title that every HTML writer emits after the opening tags. The td classes
      // here, such as match, mismatch1, mismatch2 and their LN forms, colour the cells the writers
      // produce. Mismatches2HTMLBelow rewrites the colour words coral and aquamarine in this text.
      cDIFFHEADMime=@"</script><style type='text/css'>				BODY {SCROLLBAR-FACE-COLOR: rgb(194,194,211); FONT-SIZE: 13pt; SCROLLBAR-HIGHLIGHT-COLOR: rgb(223,235,236); SCROLLBAR-SHADOW-COLOR: rgb(223,235,236); COLOR: rgb(0,0,0); SCROLLBAR-3DLIGHT-COLOR: rgb(223,235,236); SCROLLBAR-ARROW-COLOR: rgb(223,235,236);  SCROLLBAR-DARKSHADOW-COLOR: rgb(194,194,211); SCROLLBAR-BASE-COLOR: rgb(194,194,211); BACKGROUND-COLOR: #D4D0C8;margin:0pt; padding:0pt;}table {background-color:#D4D0C8; 	   width:100%;          padding:0;          border:0px;          margin:0px;          cell-spacing:0;         border-color: cyan; 	          text-align:left;			      	}        table.tab {	   background-color:#D4D0C8;           border-style: none;          border-width: 0px;           padding-left: 0;	   cell-spacing:0;          text-align:left;			        }          td.test { background-color: aquamarine; }     	    td.match	{  background-color: #D4D0C8; 	   font-family:Courier;		   font-size:10pt;	}	td.mismatch	{  background-color: coral; 	   font-family:Courier;		   font-size:8pt;	}	td.mismatch2	{  background-color: aquamarine; 	   font-family:Courier;		   font-size:10pt;	}	td.mismatch1	{  background-color: coral; 	   font-family:Courier;		   font-size:10pt;	}	td.emptymismatch	{  background-color: gold; 	   font-family:Courier;	}	td.LNmatch	{  background-color: #D4D0C8; 		text-align:center;	}	td.LNmismatch2	{  background-color: aquamarine;    text-align:center; }	td.LNmismatch1	{  background-color: coral; 	   text-align:center;	}	td.LNemptymismatch	{  background-color: gold;  text-align:center;	}  table.content {   background-color:white;  border-style: none;    border-width: 0px;  padding-left: 0;  cell-spacing:0;   text-align:left;			     }      	 		td.active {   background-color:white;	   color:black;	   width:100%;	   font-weight:bold;          padding:0;          border:0px;          margin:0px;          cell-spacing:0;          border-color: cyan; 	          text-align:left;			       	} td.inactive {	background-color:#D4D0C8; 	color:white;        border-style: none;        border-width: 0px;       background-color: }          img.folder { cursor:hand; }                       div.folder { cursor:hand; }       	   tr {		  margin:0px;               padding:0px;                 border: 0px;                 height:15px;          }               td {                    align:left;                    halign:left;                    textalign:left;                  	      font-size:10px;                   	      padding:0px;                  	      margin:0px;			     border: 0px;			     height:15px;                  }	   td.in {  background-color:white;        font-size:10px;  padding:0px; 			   border: 0px;  margin:0px;   			   height:15px; }           td.name {  font-size:10px;                   	      padding:0px;                  	      margin:0px;			     border: 0px yellow;			     height:15px;                  }		 select {      font-size:10px;       border: 0px black;       PADDING: 0px;                  }        			  input {   font-size:10px;       border: 0px black;   PADDING: 0px;   }</style>;
<title>BExDiff</title>";
    }

		/// <summary>
		/// Strings of the last MatchStrings call; every Match section in head indexes into these.
		/// </summary>
		internal string mC1;
		internal string mC2;

		/// <summary>
		/// Root of the comparison tree: mid holds the shared prefix (or the whole string when the
		/// two are equal), after holds the recursive result for the middle, tail holds the shared
		/// suffix, and before is left null.
		/// </summary>
		public Node head;

		/// <summary>
		/// Returns 0 only when the strings are equal and 1 otherwise; the comparison itself is left
		/// in head, which every call replaces.
		/// </summary>
		public int MatchStrings(string s1,string s2) {
			mC1=s1; mC2=s2;
			Section ca=new Section(0,mC1.Length-1);
			Section cb=new Section(0,mC2.Length-1);
			head=new Node();
			// captures the case where there is nothing going on
			//
			if(mC1==mC2) {
        // Equal strings become one matching mid over the whole length, with no tail and no after.
        head.mid=new Match(new Section(0,mC1.Length-1),new Section(0,mC2.Length-1));
        return 0;
      }
			// At the tail end, eliminate any matches.
			//
			int i=1;
			while(i<mC1.Length && mC2.EndsWith(mC1.Substring(mC1.Length-i,i))) i++;

			// This must terminate with a zero-sized match at the least
			// looking at termination condition
			// a mismatch or a match which has zero chars to match is sufficient.
			if(i==mC1.Length) {
        // Reached when the suffix loop stops at i equal to mC1's length, having compared its last
        // i-1 characters. Tail then pairs A from index 1 to the end with the same number of
        // trailing B characters, and mid records the leading B part as a mismatch.
        head.tail=new Match(new Section(1,i-1),new Section(mC2.Length-i+1,mC2.Length-1));
        head.mid=new Match(false,new Section(0,0),new Section(0,mC2.Length-i));
        return 1;
			}
			else {
        // i overshot by one, so it now counts the trailing characters both strings share. Example:
        // "abcxyz" and "abqxyz" match "z", "yz" and "xyz", then fail on "cxyz", so i drops from 4
        // to 3; tail is A 3..5 and B 3..5, and ca and cb shrink to 0..2.
        i--;
        if(i>0) {
          head.tail=new Match(new Section(mC1.Length-i,mC1.Length-1),new Section(mC2.Length-i,mC2.Length-1));
          ca=new Section(0,mC1.Length-i-1);
          cb=new Section(0,mC2.Length-i-1);
        }
        else {
          // No shared suffix, so the full strings stay in play.
          head.tail=null;
          ca=new Section(0,mC1.Length-1);
          cb=new Section(0,mC2.Length-1);
        }
      }

			// looking at initial termination condition
			// a mismatch or a match which has zero chars to match is sufficient.
			for(i=1;i<=ca.Length && mC2.Substring(0,cb.Length).StartsWith(mC1.Substring(0,i));i++) {}
			// The loop stops one past the shared prefix length, or past ca.Length, so after this i
			// is the count of leading characters both strings share, capped at ca.Length. B is cut
			// to its cb part so the prefix cannot reach into the tail.
			i--;
			if(i==ca.Length) {
				// All of A's remaining part is a prefix of B: mid is that prefix, and after holds
				// one mismatch for whatever is left of both.
				head.mid=new Match(new Section(0,i-1),new Section(0,i-1));
        head.after=new Node(new Match(false,new Section(i,ca.End),new Section(i,cb.End)));
        return 1;
			}
			//
			// At the head end, eliminate any matches using the recursive setter
			// 
			if(i>0) {
				// i was counting from 1, not 0, hence the correction by -1
				//
				head.mid=new Match(new Section(0,i-1),new Section(0,i-1));
			}
      // Any shared prefix found above is already in mid; the rest, from index i to the ends of ca
      // and cb, goes to the recursive search.
      head.before=null;
      head.after=MatchString(LookType.Mid,mC1,new Section(i,ca.End),mC2,new Section(i,cb.End));
      return 1;
		}

		/// <summary>
		/// Builds one subtree for range sc1 of s1 and range sc2 of s2, returning null when both are
		/// empty. Only LookType.Mid does work; any other value gives a node with a null mid. A
		/// matched mid splits the ranges, and the parts left and right of it recurse into before
		/// and after, so before ranges lie left of mid and after ranges lie right of it. A
		/// non-matching mid ends the recursion for that range.
		/// </summary>
		Node MatchString(LookType lt,string s1,Section sc1,string s2,Section sc2) {
			if(sc1.Length<=0 && sc2.Length<=0) {
				return null;
			}
			Node r=new Node();
			r.tail=null; // this should be checked after the first run.
			r.mid=null;	// must be changed on each construction.
			
			switch(lt){
				case LookType.Mid:
          r.mid=MatchMid(s1,sc1,s2,sc2);
					if(r.mid.match) r.before=MatchString(LookType.Mid,s1,new Section(sc1.Start,r.mid.A.Start-1),s2,new Section(sc2.Start,r.mid.B.Start-1));
					if(r.mid.match) r.after=MatchString(LookType.Mid,s1,new Section(r.mid.A.End+1,sc1.End),s2,new Section(r.mid.B.End+1,sc2.End));
					break;
			}
			return r;
		}

		/// <summary>
		/// Finds one shared block between the two ranges, or returns a mismatch covering both when
		/// either range is empty or nothing is shared. The window s starts at half of A's range
		/// length and the step goM at half of s, and both halve each round until the first hit.
		/// Example with an A range of length 10: s=5 at offsets 0, 2 and 4; then s=2 at offsets 0
		/// to 8 in steps of 1; then s=1 with goM raised from 0 to 1; then s=0 ends the search.
		/// </summary>
		Match MatchMid(string s1,Section sc1,string s2,Section sc2) {
			Trace.Assert(sc1.Length>0 || sc2.Length>0,"both null in MatchMid");
			Match best=new Match();

			if(sc1.Length<=0) {
				best.A=sc1;
				best.B=sc2;
				best.match=false;
				return best;
			}
			if(sc2.Length<=0) {
				best.A=sc1;
				best.B=sc2;
				best.match=false;
				return best;
			}

			int l1=sc1.Length;
			int l2=sc2.Length;

			string ms1=s1.Substring(sc1.Start,sc1.Length);
			string ms2=s2.Substring(sc2.Start,sc2.Length);

			int s;
			int goM;
			bool foundMatch=false;
			
			int bestSubLength=0;

			int i;
			i=sc1.Length;
			s=(i)/2;
			goM=s/2;
			ArrayList matches=new ArrayList();
			Hashtable matchesStartIndex=new Hashtable();

			while(!foundMatch && s>0 && ((goM+s-2)>=-1)) {
				if(goM==0) {goM=1;}
				for(i=0;!foundMatch && i<=sc1.Length-s;i+=goM) {
					string thisone=s1.Substring(sc1.Start+i,s);
					int indexinms2;
					// IndexOf gives the first occurrence within B's range. The hit is then widened
					// left and right while the characters agree, staying inside both ranges, so it
					// can end up longer than s.
					if(-1!=(indexinms2=s2.Substring(sc2.Start,sc2.Length).IndexOf(s1.Substring(sc1.Start+i,s)))) {
						// found a match, now determine the size of it (it may be bigger than s)
						foundMatch=true;
						Match temp=new Match();
						temp.A.Start=sc1.Start+i;
						temp.A.End=temp.A.Start+s-1;
						temp.B.Start=sc2.Start+indexinms2;
						temp.B.End=temp.B.Start+s-1;
				
						while(temp.B.Start-1>=sc2.Start && temp.A.Start-1>=sc1.Start && s2[temp.B.Start-1]==s1[temp.A.Start-1]) {
							temp.B.Start--;
							temp.A.Start--;
						}

						while(temp.B.End+1<=sc2.End && temp.A.End+1<=sc1.End && s2[temp.B.End+1]==s1[temp.A.End+1]) {
							temp.B.End++;
							temp.A.End++;
						}

						// foundMatch ends both loops after this first hit, and its widened length
						// sets the window size for the second pass.
						bestSubLength=temp.A.Length;

						matches.Add(temp);
						// Keyed by A start so the second pass can skip blocks it has already
						// found.
						matchesStartIndex.Add(temp.A.Start,temp);
					}
				}
				s/=2;
				goM/=2;
			}
			if(foundMatch) {
				// Second pass over all of A, with a window of half the first hit's length and a
				// step of half that window, both at least 1, collecting every distinct widened
				// block.
				s=bestSubLength/2;
				goM=s/2;
				if(s==0) s=1;
				if(goM==0) goM=1;
				for(i=0;i<=sc1.Length-s;i+=goM) {
					string thisone=s1.Substring(sc1.Start+i,s);
					int indexinms2;
					if(-1!=(indexinms2=s2.Substring(sc2.Start,sc2.Length).IndexOf(s1.Substring(sc1.Start+i,s)))) {
						// found a match, now determine the size of it (it may be bigger than s)
						Match temp=new Match();
						temp.A.Start=sc1.Start+i;
						temp.A.End=temp.A.Start+s-1;
						temp.B.Start=sc2.Start+indexinms2;
						temp.B.End=temp.B.Start+s-1;
				
						while(temp.B.Start-1>=sc2.Start && temp.A.Start-1>=sc1.Start && s2[temp.B.Start-1]==s1[temp.A.Start-1]) {
							temp.B.Start--;
							temp.A.Start--;
						}
						// A block that widens back to a start already recorded is the same block,
						// so it is skipped before Hashtable.Add could throw on a duplicate key.
						if(matchesStartIndex.ContainsKey(temp.A.Start)) continue;

						while(temp.B.End+1<=sc2.End && temp.A.End+1<=sc1.End && s2[temp.B.End+1]==s1[temp.A.End+1]) {
							temp.B.End++;
							temp.A.End++;
						}

						matches.Add(temp);
						matchesStartIndex.Add(temp.A.Start,temp);
					}
				}

				// The first-pass hit is always in the list, so index 0 exists; the block returned
				// is the last one in MatchComparer's order.
				matches.Sort(new MatchComparer());
				Match st=(Match)matches[0];
				Match nd=(Match)matches[matches.Count-1];
				best=nd;
				return best;
			}
			
			// No window size found a shared substring, so the whole pair of ranges becomes one
			// mismatch.
			best.A=sc1;
			best.B=sc2;
			best.match=false;
			return best;
		}

		/// <summary>
		/// Both writers rely on MatchStrings having set head and the two strings.
		/// </summary>
		public void DiffOut(TextWriter tw) {
			head.DiffOut(mC1,mC2,tw);
		}
		public void DiffOutHTML(TextWriter tw) {
			head.DiffOutHTML(mC1,mC2,tw);
		}

		/// <summary>
		/// Returns a constant 0.0 regardless of the tree.
		/// </summary>
		public double Fragmentation() {
			return 0.0;
		}

		public int Matches() {
			return Matches(head);
		}
		/// <summary>
		/// Counts matching mid and tail entries in the subtree; a null node counts 0.
		/// </summary>
		public int Matches(Node n) {
			if(n==null) return 0;
			return(((n.mid!=null && n.mid.match)?1:0)+Matches(n.before)+Matches(n.after)+((n.tail!=null && n.tail.match)?1:0));
		}

		public int Mismatches() {
			return Mismatches(head);
		}
		/// <summary>
		/// Counts only non-matching mid entries; tails are never counted here.
		/// </summary>
		public int Mismatches(Node n) {
			if(n==null) return 0;
			return((((n.mid!=null && !n.mid.match)?1:0))+Mismatches(n.before)+Mismatches(n.after));
		}

		/// <summary>
		/// Wraps the rows that head writes in a full page with the shared style block; s1 and s2 go
		/// to the tree's writer in place of the stored strings.
		/// </summary>
		public void MMtoHTML(string s1, string s2,TextWriter tw) {
			tw.Write("<html><head></head><body>");
			tw.Write(cDIFFHEADMime);
			tw.Write("<table>");
			head.DiffOutHTML(s1,s2,tw);
			tw.Write("</table>");
			tw.Write("</body>");
			tw.Write("</html>");
		}
	}

	public class BExDiffCollapsed: BExDiffString {
		CollapsedString mCS1;
		CollapsedString mCS2;
		/// <summary>
		/// After MatchByLineBreaks, this and MMLineHead refer to the same shrunk copy of head.
		/// </summary>
		protected Node lbhead;

		public Node MMLineHead;
		public ArrayList MatchSequence;
		
		
		/// <summary>
		/// Writes the character-level tree over the collapsed strings, so it needs MatchLineStrings
		/// to have run first.
		/// </summary>
		public void MMtoHTML(TextWriter tw) {
			MMtoHTML(mCS1.str,mCS2.str,tw);
		}
		
		public int MatchLineStrings(string fcontent1,string fcontent2) {
			return MatchLineStrings(fcontent1,fcontent2,null);
		}

		/// <summary>
		/// Compares the collapsed forms of both texts, builds MatchSequence, and returns the count
		/// of non-matching mid entries in the shrunk copy. tw is passed on to MatchByLineBreaks.
		/// </summary>
		public int MatchLineStrings(string fcontent1,string fcontent2, TextWriter tw) {
			mCS1=new CollapsedString(fcontent1);
			mCS2=new CollapsedString(fcontent2);
			MatchStrings(mCS1.str,mCS2.str);
			MatchByLineBreaks(tw);
			return Mismatches(lbhead);
		}
		
		/// <summary>
		/// Flattens the shrunk copy of head into MatchSequence, so it must follow MatchStrings on
		/// the collapsed strings. A mismatch entry is added before the first match if that match
		/// does not start at 0 in both strings, between every two consecutive matches even when the
		/// gap is empty, and after the last match unless it ends at both strings' last index. With
		/// no matches, one mismatch covers both strings.
		/// </summary>
		public void MatchByLineBreaks(TextWriter twx) {
			// fill localhead with copy of shrunk matches.
			//
			MMLineHead=CopyShrunkMatches(head,mCS1,mCS2);
			lbhead=MMLineHead;
			ArrayList matches=new ArrayList();
			CollateMismatches(MMLineHead,matches);
			Match a;
			MatchSequence=new ArrayList();
			Match prev=null;
			for(int i=0;i<matches.Count;i++) {
				a=(Match)matches[i];
				if(prev!=null) {
					// Gap between the previous match and this one; when the two touch, the gap's
					// start is one past its end.
					Match c=new Match(false,new Section(prev.A.End+1,a.A.Start-1),new Section(prev.B.End+1,a.B.Start-1));
					MatchSequence.Add(c);
				} else {
					if(a.A.Start>0 || a.B.Start>0) {
					 Match c=new Match(false,new Section(0,a.A.Start-1),new Section(0,a.B.Start-1));
					 MatchSequence.Add(c);
					}
				}
				MatchSequence.Add(new Match(a));
				prev=a;
			}
			if(prev==null) {
					Match c=new Match(false,new Section(0,mCS1.str.Length-1),new Section(0,mCS2.str.Length-1));
					MatchSequence.Add(c);
					
			} else {
					// Trailing gap when the last match stops short of the end of either string.
					if(prev.A.End!=mCS1.str.Length-1 || prev.B.End!=mCS2.str.Length-1) {
						Match c=new Match(false,new Section(prev.A.End+1,mCS1.str.Length-1),new Section(prev.B.End+1,mCS2.str.Length-1));
						MatchSequence.Add(c);
					}
			}

		}

		/// <summary>
		/// Text dump of MatchSequence: a label, each side's section with its line index, then the
		/// lines of both sides as CollapsedString writes them.
		/// </summary>
		public void printMismatches(TextWriter tw) {
			tw.WriteLine("==============================");
			for(int i=0;i<MatchSequence.Count;i++) {
				Match m=(Match) MatchSequence[i];
				tw.WriteLine("--------------------------");
				if(m.match) tw.Write("Match "); else tw.Write("MisMatch ");
				tw.Write(m.A.ToString()+" ");
				mCS1.WriteLineIndex(tw,m.A);
				tw.Write("  B:"+m.B.ToString());
				mCS2.WriteLineIndex(tw,m.B);
				tw.WriteLine(" ");
				mCS1.WriteLines(tw,m.A);
				mCS2.WriteLines(tw,m.B);
			}
		}
		/// <summary>
		/// Two-column table in which each entry gets as many rows as its longer side has lines. A
		/// shows line number then text, and B shows text then number, so the numbers sit on the
		/// outer edges; the shorter side is padded with blank cells.
		/// </summary>
		public void Mismatches2HTMLSideBySide(TextWriter tw) {
			tw.Write("<html><head></head><body>");
			tw.Write(cDIFFHEADMime);
			tw.Write("<table>");
			for(int j=0;j<MatchSequence.Count;j++) {
				Match m=(Match) MatchSequence[j];

				for(int i=0;i<mCS1.NoLines(m.A) || i<mCS2.NoLines(m.B);i++) {
					tw.Write("<tr>");
					if(i<mCS1.NoLines(m.A)) {
						tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNmismatch1\"")+" >");
						tw.Write(mCS1.GetLineNo(m.A)+i);
						tw.Write("</td>");
						tw.Write("<td class="+(m.match?"\"match\"":"\"mismatch1\"")+" >");
						tw.Write(mCS1.GetLinenbsp(mCS1.GetLineNo(m.A)+i));
						tw.Write("</td>");
					} else {
						tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNemptymismatch1\"")+" >&nbsp;</td>");
						tw.Write("<td class="+(m.match?"\"match\"":"\"emptymismatch1\"")+" >&nbsp;</td>");
					}
					if(i<mCS2.NoLines(m.B)) {
						tw.Write("<td class="+(m.match?"\"match\"":"\"mismatch2\"")+" >");
						tw.Write(mCS2.GetLinenbsp(mCS2.GetLineNo(m.B)+i));
						tw.Write("</td>");
						tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNmismatch2\"")+" >");
						tw.Write(mCS2.GetLineNo(m.B)+i);
						tw.Write("</td>");
					} else {
						tw.Write("<td class="+(m.match?"\"match\"":"\"emptymismatch2\"")+" >&nbsp;</td>");
						tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNemptymismatch2\"")+" >&nbsp;</td>");
					}
					tw.WriteLine("</tr>");
				}
			}

			tw.Write("</table>");
			tw.WriteLine("</body></html>");
		}

		/// <summary>
		/// Defaults colour A's lines light salmon and B's lines pale green.
		/// </summary>
		public void Mismatches2HTMLBelow(TextWriter tw,bool mismatchonly) {
			Mismatches2HTMLBelow(tw,mismatchonly,"lightsalmon","palegreen");
		}
		
		/// <summary>
		/// Stacks the sides rather than pairing them: a mismatch writes all its A lines and then
		/// all its B lines, while a match writes only B's lines and is left out entirely when
		/// mismatchonly is true. colora and colorb replace every coral and aquamarine in the style
		/// text, so every class using those words changes.
		/// </summary>
		public void Mismatches2HTMLBelow(TextWriter tw,bool mismatchonly, string colora, string colorb) {
			tw.Write("<html><head></head><body>");
			string s=cDIFFHEADMime.Replace("aquamarine",colorb).Replace("coral",colora);
			tw.Write(s);
			tw.Write("<table>");
			for(int j=0;j<MatchSequence.Count;j++) {
				Match m=(Match) MatchSequence[j];
				if(m.match) {
					if(!mismatchonly) {
						for(int i=0;i<mCS2.NoLines(m.B);i++) {
							tw.Write("<tr>");
							if(i<mCS2.NoLines(m.B)) {
								tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNmismatch2\"")+" >");
								tw.Write(mCS2.GetLineNo(m.B)+i);
								tw.Write("</td>");
								tw.Write("<td class="+(m.match?"\"match\"":"\"mismatch2\"")+" >");
								tw.Write(mCS2.GetLinenbsp(mCS2.GetLineNo(m.B)+i));
								tw.Write("</td>");
							} else {
								tw.Write("<td class="+(m.match?"\"match\"":"\"emptymismatch2\"")+" >&nbsp;</td>");
								tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNemptymismatch2\"")+" >&nbsp;</td>");
							}
							tw.WriteLine("</tr>");
						}
					}
				} else {
					for(int i=0;i<mCS1.NoLines(m.A);i++) {
						tw.Write("<tr>");
						if(i<mCS1.NoLines(m.A)) {
							tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNmismatch1\"")+" >");
							tw.Write(mCS1.GetLineNo(m.A)+i);
							tw.Write("</td>");
							tw.Write("<td class="+(m.match?"\"match\"":"\"mismatch1\"")+" >");
							tw.Write(mCS1.GetLinenbsp(mCS1.GetLineNo(m.A)+i));
							tw.Write("</td>");
						} else {
							tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNemptymismatch1\"")+" >&nbsp;</td>");
							tw.Write("<td class="+(m.match?"\"match\"":"\"emptymismatch1\"")+" >&nbsp;</td>");
						}
						tw.WriteLine("</tr>");
					}
					for(int i=0;i<mCS2.NoLines(m.B);i++) {
						tw.Write("<tr>");
						if(i<mCS2.NoLines(m.B)) {
							tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNmismatch2\"")+" >");
							tw.Write(mCS2.GetLineNo(m.B)+i);
							tw.Write("</td>");
							tw.Write("<td class="+(m.match?"\"match\"":"\"mismatch2\"")+" >");
							tw.Write(mCS2.GetLinenbsp(mCS2.GetLineNo(m.B)+i));
							tw.Write("</td>");
						} else {
							tw.Write("<td class="+(m.match?"\"LNmatch\"":"\"LNemptymismatch2\"")+" >&nbsp;</td>");
							tw.Write("<td class="+(m.match?"\"match\"":"\"emptymismatch2\"")+" >&nbsp;</td>");
						}
						tw.WriteLine("</tr>");
					}
				}
			}
			tw.Write("</table>");
			tw.WriteLine("</body></html>");
		}

		/// <summary>
		/// Appends matching mid and tail entries in the order before subtree, mid, after subtree,
		/// then tail. Before ranges lie left of mid and after ranges right of it, and MatchString
		/// nodes have a null tail, so head's tail comes last and the list runs in ascending
		/// position.
		/// </summary>
		public void CollateMismatches(Node n,ArrayList matches) {
			if(n==null) return;
			CollateMismatches(n.before,matches);
			if(n.mid!=null && n.mid.match) matches.Add(n.mid);
			CollateMismatches(n.after,matches);
			if(n.tail!=null && n.tail.match) matches.Add(n.tail);
		}

		
		/// <summary>
		/// Deep-copies the tree so head keeps its original positions, while the copy's mid and tail
		/// are cloned and passed through Shrink with both collapsed strings; m must not be null.
		/// </summary>
		public Node CopyShrunkMatches(Node m,CollapsedString cs1,CollapsedString cs2) {
			Node n=new Node();
			if(m.after!=null) n.after=CopyShrunkMatches(m.after,cs1,cs2);
			if(m.before!=null) n.before=CopyShrunkMatches(m.before,cs1,cs2);
			if(m.mid!=null) {
				n.mid=m.mid.Clone();
				n.mid.Shrink(cs1,cs2);
			}
			if(m.tail!=null) {
				n.tail=m.tail.Clone();
				n.tail.Shrink(cs1,cs2);
			}
			return n;
		}

	}
}
