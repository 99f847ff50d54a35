/*
 * Declares nine token types, each deriving from TOKEN and built from a Lexer. Each type differs
 * only in the name its yyname override reports, which is the class name written as a string. Each
 * constructor passes the Lexer straight to the base constructor and adds no state of its own.
 */
using dramevel.bi.et.BExCommon.FormulaParser;

namespace dramevel.bi.et.QueryDesigner.FormulaParser
{
	public class OPENING_BRACKET : TOKEN
	{
		/// <summary>
		/// The returned text equals the class name exactly, so renaming a class without changing
		/// this string makes the two disagree.
		/// </summary>
		public override string yyname()
		{
			return "OPENING_BRACKET";
		}

		public OPENING_BRACKET(Lexer yyl) : base(yyl)
		{
		}
	}

	public class CLOSING_BRACKET : TOKEN
	{
		public override string yyname()
		{
			return "CLOSING_BRACKET";
		}

		public CLOSING_BRACKET(Lexer yyl) : base(yyl)
		{
		}
	}

	public class COMMA : TOKEN
	{
		public override string yyname()
		{
			return "COMMA";
		}

		public COMMA(Lexer yyl) : base(yyl)
		{
		}
	}

	public class FUNCTION : TOKEN
	{
		public override string yyname()
		{
			return "FUNCTION";
		}

		public FUNCTION(Lexer yyl) : base(yyl)
		{
		}
	}

	public class OPERAND : TOKEN
	{
		public override string yyname()
		{
			return "OPERAND";
		}

		public OPERAND(Lexer yyl) : base(yyl)
		{
		}
	}

	/// <summary>
	/// The four OPERATOR_PRIO classes have identical bodies, and only the reported name tells them
	/// apart.
	/// </summary>
	public class OPERATOR_PRIO_1 : TOKEN
	{
		public override string yyname()
		{
			return "OPERATOR_PRIO_1";
		}

		public OPERATOR_PRIO_1(Lexer yyl) : base(yyl)
		{
		}
	}

	public class OPERATOR_PRIO_2 : TOKEN
	{
		public override string yyname()
		{
			return "OPERATOR_PRIO_2";
		}

		public OPERATOR_PRIO_2(Lexer yyl) : base(yyl)
		{
		}
	}

	public class OPERATOR_PRIO_3 : TOKEN
	{
		public override string yyname()
		{
			return "OPERATOR_PRIO_3";
		}

		public OPERATOR_PRIO_3(Lexer yyl) : base(yyl)
		{
		}
	}

	public class OPERATOR_PRIO_4 : TOKEN
	{
		public override string yyname()
		{
			return "OPERATOR_PRIO_4";
		}

		public OPERATOR_PRIO_4(Lexer yyl) : base(yyl)
		{
		}
	}

	/// <summary>
	/// This type shares no base or member with the OPERATOR_PRIO classes beyond TOKEN itself.
	/// </summary>
	public class OPERATOR_UNARY : TOKEN
	{
		public override string yyname()
		{
			return "OPERATOR_UNARY";
		}

		public OPERATOR_UNARY(Lexer yyl) : base(yyl)
		{
		}
	}
}
