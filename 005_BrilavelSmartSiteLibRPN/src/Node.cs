/*
 * Evaluates an arithmetic expression string by splitting it into a binary tree and walking that
 * tree. Parse finds the lowest-priority operator outside brackets. The text before it becomes the
 * Left child and the text after it the Right child, each with redundant outer brackets stripped,
 * and Parse recurses into both. Expression is then shrunk to that single operator character.
 * Calculate evaluates bottom-up, and Parse must run first, otherwise the whole string is read as
 * one number literal.
 */
using System;
using System.Globalization;
using Microsoft.VisualBasic.CompilerServices;

namespace Brilavel.SmartSite.LibRPN
{
    internal class Node
    {
        /// <summary>
        /// Holds the full sub-expression until Parse runs, then only the operator character for
        /// inner nodes or the operand text for leaves.
        /// </summary>
        public string Expression;
        public Node Left;
        public Node Right;
        public Node(string expression)
        {
            this.Left = null;
            this.Right = null;
            this.Expression = expression;
        }

        public void Parse()
        {
            int operatorPos = Node.GetOperatorPos(this.Expression);
            if (operatorPos < 0)
            {
                this.Left = null;
                this.Right = null;
            }
            else
            {
                // An operator at position 0 is a prefix, such as a leading minus or a one-letter
                // function like "s0". Only Right is built, so Calculate treats the node as unary.
                if (operatorPos == 0)
                {
                    this.Left = null;
                }
                else
                {
                    this.Left = new Node(Node.RemoveBracket(this.Expression.Substring(0, operatorPos)));
                    this.Left.Parse();
                }
                this.Right = new Node(Node.RemoveBracket(this.Expression.Substring(operatorPos + 1)));
                this.Right.Parse();
                this.Expression = this.Expression.Substring(operatorPos, 1);
            }
        }

        /// <summary>
        /// Strips outer brackets only when the first "(" pairs with the last ")". For "(1+2)*(3)"
        /// the depth reaches 0 at the fifth character, so the string comes back unchanged. For
        /// "((1+2))" one pair is removed and the recursive call removes the next, giving "1+2". A
        /// depth other than 1 after the inner scan throws.
        /// </summary>
        private static string RemoveBracket(string str)
        {
            if (!str.StartsWith("(") || !str.EndsWith(")"))
            {
                return str;
            }
            int depth = 1;
            for (int i = 1; i <= str.Length - 2; i++)
            {
                if (string.Compare(Conversions.ToString(str[i]), "(", false) == 0)
                {
                    depth++;
                }
                else
                {
                    if (string.Compare(Conversions.ToString(str[i]), ")", false) == 0)
                    {
                        depth--;
                    }
                }
                if (depth == 0)
                {
                    return str;
                }
            }
            if (depth != 1)
            {
                throw new Exception(string.Format("unbalanced bracket: {0}", str));
            }
            str = str.Substring(1, str.Length - 2);
            if (str.StartsWith("("))
            {
                return Node.RemoveBracket(str);
            }
            return str;
        }

        /// <summary>
        /// Returns the split index, or -1 for empty input or when no operator sits at depth 0.
        /// Using &lt;= lets the rightmost of equally low operators win, so "8-3-2" splits into
        /// "8-3" and "2", giving 3. lowestPriority starts above every priority so the first
        /// operator always qualifies.
        /// </summary>
        private static int GetOperatorPos(string expression)
        {
            if (string.IsNullOrEmpty(expression))
            {
                return -1;
            }
            int pos = -1;
            int depth = 0;
            int priority = 0;
            int lowestPriority = 4;
            for (int i = 0; i < expression.Length; i++)
            {
                switch (expression[i])
                {
                case '+':
                case '-':
                    priority = 1;
                    break;
                case '*':
                case '/':
                case '%':
                    priority = 2;
                    break;
                // The power operator and the one-letter functions share the highest priority, so
                // they are split last.
                case '^':
                case 's':
                case 'c':
                case 't':
                case 'a':
                case 'r':
                case 'e':
                case 'b':
                case 'l':
                case 'i':
                    priority = 3;
                    break;
                case '(':
                    depth++;
                    continue;
                case ')':
                    depth--;
                    continue;
                // Digits, '.', 'p' and any other characters are operands and are never chosen as
                // split points.
                default:
                    continue;
                }
                if (depth == 0 && priority <= lowestPriority)
                {
                    lowestPriority = priority;
                    pos = i;
                }
            }
            return pos;
        }

        /// <summary>
        /// A leaf that fails to parse gives null, and that null propagates through every parent.
        /// Operator characters missing from a switch give 0.0.
        /// </summary>
        public double? Calculate()
        {
            if (this.Left != null && this.Right != null)
            {
                double? left = this.Left.Calculate();
                if (left == null)
                {
                    return null;
                }
                double? right = this.Right.Calculate();
                if (right == null)
                {
                    return null;
                }
                switch (this.Expression)
                {
                case "+":
                    return left.Value + right.Value;
                case "-":
                    return left.Value - right.Value;
                case "*":
                    return left.Value * right.Value;
                case "/":
                    return left.Value / right.Value;
                case "%":
                    return left.Value % right.Value;
                case "^":
                    return Math.Pow(left.Value, right.Value);
                default:
                    return 0.0;
                }
            }
            if (this.Right != null)
            {
                double? operand = this.Right.Calculate();
                if (operand == null)
                {
                    return null;
                }
                switch (this.Expression)
                {
                case "-":
                    return -operand.Value;
                case "s":
                    return Math.Sin(operand.Value);
                case "c":
                    return Math.Cos(operand.Value);
                case "t":
                    return Math.Tan(operand.Value);
                case "a":
                    return Math.Abs(operand.Value);
                case "r":
                    return Math.Sqrt(operand.Value);
                case "e":
                    return Math.Exp(operand.Value);
                case "b":
                    return Math.Log10(operand.Value);
                case "l":
                    return Math.Log(operand.Value);
                case "i":
                    return Math.Truncate(operand.Value);
                default:
                    return 0.0;
                }
            }
            if (this.Expression.Equals("p"))
            {
                return Math.PI;
            }
            // Invariant culture keeps '.' as the decimal separator. Text that does not parse,
            // including an empty string, gives null.
            try{
                return double.Parse(this.Expression, CultureInfo.InvariantCulture);
            }
            catch (Exception){
                return null;
            }
        }
    }
}
