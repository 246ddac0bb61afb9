using System;
using System.Globalization;
using Microsoft.VisualBasic.CompilerServices;

namespace Brilavel.SmartSite.LibRPN
{
    internal class Node
    {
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

        private static string RemoveBracket(string str)
        {
            string result;
            if (!str.StartsWith("(") || !str.EndsWith(")"))
            {
                result = str;
                return result;
            }
            int num = 1;
            int num2 = str.Length - 2;
            for (int i = 1; i <= num2; i++)
            {
                if (string.Compare(Conversions.ToString(str[i]), "(", false) == 0)
                {
                    num++;
                }
                else
                {
                    if (string.Compare(Conversions.ToString(str[i]), ")", false) == 0)
                    {
                        num--;
                    }
                }
                if (num == 0)
                {
                    result = str;
                    return result;
                }
            }
            if (num != 1)
            {
                throw new Exception(string.Format("unbalanced bracket: {0}", str));
            }
            str = str.Substring(1, str.Length - 2);
            if (str.StartsWith("("))
            {
                result = Node.RemoveBracket(str);
                return result;
            }
            result = str;
            return result;
        }

        private static int GetOperatorPos(string expression)
        {
            int result;
            if (string.IsNullOrEmpty(expression))
            {
                result = -1;
                return result;
            }
            int num = -1;
            int num2 = 0;
            int num3 = 0;
            int num4 = 4;
            int num5 = expression.Length;
            for (int i = 0; i < num5; i++)
            {
                char at = expression[i];
                switch (at)
                {
                case '+':
                case '-':
                    num3 = 1;
                    break;
                case '*':
                case '/':
                case '%':
                    num3 = 2;
                    break;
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
                    num3 = 3;
                    break;
                case '(':
                    num2++;
                    continue;
                case ')':
                    num2--;
                    continue;
                default:
                    continue;
                }
                if (num2 == 0 && num3 <= num4)
                {
                    num4 = num3;
                    num = i;
                }
            }
            result = num;
            return result;
        }

        public double? Calculate()
        {
            double? result;
            if (this.Left != null && this.Right != null)
            {
                double? num = this.Left.Calculate();
                if (num == null)
                {
                    result = default(double?);
                    return result;
                }
                double? num2 = this.Right.Calculate();
                if (num2 == null)
                {
                    result = default(double?);
                    return result;
                }
                switch (this.Expression)
                {
                case "+":
                    result = num.Value + num2.Value;
                    return result;
                case "-":
                    result = num.Value - num2.Value;
                    return result;
                case "*":
                    result = num.Value * num2.Value;
                    return result;
                case "/":
                    result = num.Value / num2.Value;
                    return result;
                case "%":
                    result = num.Value % num2.Value;
                    return result;
                case "^":
                    result = Math.Pow(num.Value, num2.Value);
                    return result;
                default:
                    result = 0.0;
                    return result;
                }
            }
            if (this.Right != null)
            {
                double? num3 = this.Right.Calculate();
                if (num3 == null)
                {
                    result = default(double?);
                    return result;
                }
                switch (this.Expression)
                {
                case "-":
                    result = -num3.Value;
                    return result;
                case "s":
                    result = Math.Sin(num3.Value);
                    return result;
                case "c":
                    result = Math.Cos(num3.Value);
                    return result;
                case "t":
                    result = Math.Tan(num3.Value);
                    return result;
                case "a":
                    result = Math.Abs(num3.Value);
                    return result;
                case "r":
                    result = Math.Sqrt(num3.Value);
                    return result;
                case "e":
                    result = Math.Exp(num3.Value);
                    return result;
                case "b":
                    result = Math.Log10(num3.Value);
                    return result;
                case "l":
                    result = Math.Log(num3.Value);
                    return result;
                case "i":
                    result = Math.Truncate(num3.Value);
                    return result;
                default:
                    result = 0.0;
                    return result;
                }
            }
            if (this.Expression.Equals("p"))
            {
                result = Math.PI;
                return result;
            }
            try{
                result = double.Parse(this.Expression, CultureInfo.InvariantCulture);
                return result;
            }
            catch (Exception){
                result = default(double?);
                return result;
            }
        }
    }
}
