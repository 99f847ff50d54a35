/*
 * Pairs a table-driven symbol set with a parser class. yysyntax fills an integer table and creates
 * one Sfactory for each symbol name it supports, handing each a creator delegate that builds an
 * instance for a given Parser. The FORMULA_1 to FORMULA_9 classes differ only in type, so the name
 * chosen at creation time is all that tells them apart. The syntax class joins a Symbols object,
 * by default a new yysyntax, with a new tokens object inside the Parser base constructor. A caller
 * can supply its own Symbols, and also an ErrorHandler, which goes to tokens.
 */
using System;
using dramevel.bi.et.BExCommon.FormulaParser;
namespace dramevel.bi.et.analyzer.FormulaParser {
/// <summary>
/// Symbol set whose data lives in the inherited arr field and in the name-to-creator pairs built by
/// the constructor.
/// </summary>
public class yysyntax : Symbols {

/// <summary>
/// Ignores the parser, symbol and action number and returns null for every action, so no reduction
/// here produces a semantic value.
/// </summary>
public override object Action(Parser yyq, SYMBOL yysym, int yyact) {
  int yyn = yyact;
  return null;
}

/// <summary>
/// The table is assigned before any factory is created, so both exist by the time the constructor
/// returns.
/// </summary>
public yysyntax() {
  // The table is kept as one flat int array in the inherited arr field; its layout is not
  // interpreted in this class, so change it only as a whole.
  this.arr = new int[] {
101,4,6,52,0,46,0,53,0,102,19,103,4,14,70,0,79,0,82,0,77,0,85,0,76,0,65,0,1,
2,104,17,1,75,102,2,0,105,5,22,1,46,106,17,1,46,107,19,108,4,12,78,0,85,0,77,
0,66,0,69,0,82,0,1,1,2,0,1,45,109,17,1,45,110,19,111,4,12,77,0,69,0,77,0,66,
0,69,0,82,0,1,1,2,0,1,43,112,17,1,43,113,19,114,4,30,67,0,76,0,79,0,83,0,73,
0,78,0,71,0,95,0,66,0,82,0,65,0,67,0,75,0,69,0,84,0,1,1,2,0,1,37,115,17,1,37,
102,2,0,1,35,116,17,1,35,117,19,118,4,30,79,0,80,0,69,0,78,0,73,0,78,0,71,0,
95,0,66,0,82,0,65,0,67,0,75,0,69,0,84,0,1,1,2,0,1,81,119,17,1,81,120,22,121,
4,6,69,0,79,0,70,0,1,6,2,0,1,29,122,17,1,29,102,2,0,1,75,104,1,27,123,17,1,27,
124,19,125,4,10,77,0,73,0,78,0,85,0,83,0,1,1,2,0,1,22,126,17,1,22,102,2,0,1,
20,127,17,1,20,128,19,129,4,8,80,0,76,0,85,0,83,0,1,1,2,0,1,16,130,17,1,16,102,
2,0,1,14,131,17,1,14,132,19,133,4,10,84,0,73,0,77,0,69,0,83,0,1,1,2,0,1,11,134,
17,1,11,102,2,0,1,9,135,17,1,9,136,19,137,4,4,66,0,89,0,1,1,2,0,1,7,138,17,1,7,
102,2,0,1,5,139,17,1,5,140,19,141,4,10,80,0,79,0,87,0,69,0,82,0,1,1,2,0,1,4,142,
17,1,4,113,2,0,1,3,143,17,1,3,102,2,0,1,2,144,17,1,2,117,2,0,1,1,145,17,1,1,146,
19,147,4,16,70,0,85,0,78,0,67,0,84,0,73,0,79,0,78,0,1,1,2,0,1,0,148,17,1,0,0,
2,0,149,5,21,103,150,18,103,151,5,8,1,20,152,15,0,126,1,14,153,15,0,130,1,35,
154,15,0,115,1,9,155,15,0,134,1,5,156,15,0,138,1,27,157,15,0,122,1,2,158,15,0,
143,1,0,159,15,0,104,147,160,18,147,161,5,8,1,20,162,15,0,145,1,14,163,15,0,145,
1,35,164,15,0,145,1,9,165,15,0,145,1,5,166,15,0,145,1,27,167,15,0,145,1,2,168,
15,0,145,1,0,169,15,0,145,170,4,18,70,0,79,0,82,0,77,0,85,0,76,0,65,0,95,0,57,
0,171,18,170,151,114,172,18,114,173,5,11,1,22,174,16,175,14,176,4,16,37,0,70,0,
79,0,82,0,77,0,85,0,76,0,65,0,1,5,102,1,3,1,3,177,21,1,5,1,43,178,16,179,14,176,
1,5,102,1,3,1,3,180,21,1,3,1,16,181,16,182,14,176,1,5,102,1,3,1,3,183,21,1,6,1,
37,184,15,0,112,1,11,185,16,186,14,176,1,5,102,1,3,1,3,187,21,1,7,1,7,188,16,189,
14,176,1,5,102,1,3,1,3,190,21,1,8,1,29,191,16,192,14,176,1,5,102,1,3,1,3,193,21,
1,4,1,4,194,16,195,14,176,1,5,102,1,4,1,4,196,21,1,9,1,3,197,15,0,142,1,45,198,
16,199,14,176,1,5,102,1,1,1,1,200,21,1,2,1,46,201,16,202,14,176,1,5,102,1,1,1,1,
203,21,1,1,125,204,18,125,205,5,12,1,22,174,1,43,178,1,16,181,1,37,206,15,0,123,
1,11,185,1,75,207,15,0,123,1,7,208,15,0,123,1,29,191,1,4,194,1,3,209,15,0,123,1,
45,198,1,46,201,210,4,18,70,0,79,0,82,0,77,0,85,0,76,0,65,0,95,0,51,0,211,18,
210,151,212,4,18,70,0,79,0,82,0,77,0,85,0,76,0,65,0,95,0,50,0,213,18,212,151,
214,4,18,70,0,79,0,82,0,77,0,85,0,76,0,65,0,95,0,49,0,215,18,214,151,216,4,18,
70,0,79,0,82,0,77,0,85,0,76,0,65,0,95,0,55,0,217,18,216,151,218,4,18,70,0,79,0,
82,0,77,0,85,0,76,0,65,0,95,0,54,0,219,18,218,151,220,4,18,70,0,79,0,82,0,77,0,
85,0,76,0,65,0,95,0,53,0,221,18,220,151,222,4,18,70,0,79,0,82,0,77,0,85,0,76,0,
65,0,95,0,52,0,223,18,222,151,118,224,18,118,225,5,9,1,20,226,15,0,116,1,14,227,
15,0,116,1,35,228,15,0,116,1,9,229,15,0,116,1,5,230,15,0,116,1,27,231,15,0,116,
1,2,232,15,0,116,1,1,233,15,0,144,1,0,234,15,0,116,111,235,18,111,236,5,8,1,20,
237,15,0,109,1,14,238,15,0,109,1,35,239,15,0,109,1,9,240,15,0,109,1,5,241,15,0,
109,1,27,242,15,0,109,1,2,243,15,0,109,1,0,244,15,0,109,133,245,18,133,246,5,12,
1,22,247,15,0,131,1,43,178,1,16,181,1,37,248,15,0,131,1,11,185,1,75,249,15,0,131,
1,7,250,15,0,131,1,29,251,15,0,131,1,4,194,1,3,252,15,0,131,1,45,198,1,46,201,137,
253,18,137,254,5,12,1,22,255,15,0,135,1,43,178,1,16,256,15,0,135,1,37,257,15,0,
135,1,11,185,1,75,258,15,0,135,1,7,259,15,0,135,1,29,260,15,0,135,1,4,194,1,3,
261,15,0,135,1,45,198,1,46,201,141,262,18,141,263,5,12,1,22,264,15,0,139,1,43,
178,1,16,265,15,0,139,1,37,266,15,0,139,1,11,267,15,0,139,1,75,268,15,0,139,1,
7,269,15,0,139,1,29,270,15,0,139,1,4,194,1,3,271,15,0,139,1,45,198,1,46,201,108,
272,18,108,273,5,8,1,20,274,15,0,106,1,14,275,15,0,106,1,35,276,15,0,106,1,9,277,
15,0,106,1,5,278,15,0,106,1,27,279,15,0,106,1,2,280,15,0,106,1,0,281,15,0,106,
282,4,18,70,0,79,0,82,0,77,0,85,0,76,0,65,0,95,0,56,0,283,18,282,151,129,284,
18,129,285,5,12,1,22,174,1,43,178,1,16,181,1,37,286,15,0,127,1,11,185,1,75,287,
15,0,127,1,7,288,15,0,127,1,29,289,15,0,127,1,4,194,1,3,290,15,0,127,1,45,198,
1,46,201,121,291,18,121,292,5,9,1,22,174,1,43,178,1,16,181,1,11,185,1,7,188,1,
29,191,1,4,194,1,45,198,1,46,201,293,5,0,2,1,0
};

  // Each Sfactory gets this object, a symbol name and the matching creator, and the new object is
  // not kept here. The registration order does not follow the numeric suffixes. A name with no
  // entry, or with a mismatched creator, builds the wrong type or none.
  new Sfactory(this, "FORMULA_6",new SCreator(FORMULA_6_factory));
  new Sfactory(this, "FORMULA_9",new SCreator(FORMULA_9_factory));
  new Sfactory(this, "FORMULA_3",new SCreator(FORMULA_3_factory));
  new Sfactory(this, "FORMULA_2",new SCreator(FORMULA_2_factory));
  new Sfactory(this, "FORMULA_1",new SCreator(FORMULA_1_factory));
  new Sfactory(this, "FORMULA_7",new SCreator(FORMULA_7_factory));
  new Sfactory(this, "FORMULA",new SCreator(FORMULA_factory));
  new Sfactory(this, "FORMULA_5",new SCreator(FORMULA_5_factory));
  new Sfactory(this, "FORMULA_4",new SCreator(FORMULA_4_factory));
  new Sfactory(this, "FORMULA_8",new SCreator(FORMULA_8_factory));
  new Sfactory(this, "error",new SCreator(error_factory));
}

/// <summary>
/// Every creator below has the SCreator shape of taking a Parser and returning object, and each
/// call builds a fresh instance.
/// </summary>
public static object FORMULA_6_factory(Parser yyp) {
  return new yysyntax.FORMULA_6(yyp);
}

public static object FORMULA_9_factory(Parser yyp) {
  return new yysyntax.FORMULA_9(yyp);
}

public static object FORMULA_3_factory(Parser yyp) {
  return new yysyntax.FORMULA_3(yyp);
}

public static object FORMULA_2_factory(Parser yyp) {
  return new yysyntax.FORMULA_2(yyp);
}

public static object FORMULA_1_factory(Parser yyp) {
  return new yysyntax.FORMULA_1(yyp);
}

public static object FORMULA_7_factory(Parser yyp) {
  return new yysyntax.FORMULA_7(yyp);
}

/// <summary>
/// Builds the FORMULA type itself rather than a numbered nested subclass, so the plain "FORMULA"
/// name yields the base type.
/// </summary>
public static object FORMULA_factory(Parser yyp) {
  return new FORMULA(yyp);
}

public static object FORMULA_5_factory(Parser yyp) {
  return new yysyntax.FORMULA_5(yyp);
}

public static object FORMULA_4_factory(Parser yyp) {
  return new yysyntax.FORMULA_4(yyp);
}

public static object FORMULA_8_factory(Parser yyp) {
  return new yysyntax.FORMULA_8(yyp);
}

/// <summary>
/// Backs the "error" name and builds an error instance for the given parser.
/// </summary>
public static object error_factory(Parser yyp) {
  return new error(yyp);
}

/// <summary>
/// FORMULA_1 through FORMULA_9 add no members. Each only passes the parser to the FORMULA
/// constructor, so code can tell them apart only by their runtime type.
/// </summary>
public class FORMULA_1 : FORMULA
{
  public FORMULA_1(Parser yyq) : base(yyq) {}
}

public class FORMULA_2 : FORMULA
{
  public FORMULA_2(Parser yyq) : base(yyq) {}
}

public class FORMULA_3 : FORMULA
{
  public FORMULA_3(Parser yyq) : base(yyq) {}
}

public class FORMULA_4 : FORMULA
{
  public FORMULA_4(Parser yyq) : base(yyq) {}
}

public class FORMULA_5 : FORMULA
{
  public FORMULA_5(Parser yyq) : base(yyq) {}
}

public class FORMULA_6 : FORMULA
{
  public FORMULA_6(Parser yyq) : base(yyq) {}
}

public class FORMULA_7 : FORMULA
{
  public FORMULA_7(Parser yyq) : base(yyq) {}
}

public class FORMULA_8 : FORMULA
{
  public FORMULA_8(Parser yyq) : base(yyq) {}
}

public class FORMULA_9 : FORMULA
{
  public FORMULA_9(Parser yyq) : base(yyq) {}
}


} // yysyntax

/// <summary>
/// Parser subclass whose three constructors differ only in the Symbols object and the tokens object
/// they pass to the base class.
/// </summary>
public class syntax : Parser {

/// <summary>
/// Uses a new yysyntax, so its table and factories are in place before the base constructor
/// receives them.
/// </summary>
public syntax() : base(new yysyntax(), new tokens()) {}

/// <summary>
/// Takes any Symbols object, which lets a caller swap the symbol set while keeping a default tokens
/// object.
/// </summary>
public syntax(Symbols syms) : base(syms, new tokens()) {}

/// <summary>
/// Passes the error handler only to the tokens constructor; the Symbols object is used as given.
/// </summary>
public syntax(Symbols syms, ErrorHandler erh) : base(syms, new tokens(erh)) {}

} // syntax

} // dramevel.bi.et.analyzer.FormulaParser
