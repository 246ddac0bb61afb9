/*
 * Evaluates user formulas written with function names such as SIN or SQRT and placeholders M1, M2
 * and so on. ReplaceStr rewrites the text into the one-letter form Node understands, substitutes
 * placeholder values and pads a leading sign. DoCalc then builds and evaluates a Node tree.
 * CheckExpression validates a formula by bracket count, allowed characters and a trial run with
 * every placeholder set to 1.
 */
using System;
using System.Collections.Generic;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Text.RegularExpressions;

namespace Brilavel.SmartSite.LibRPN
{
    public class RPNCalc
    {
        public RPNCalc()
        {
        }

        /// <summary>
        /// Parse runs outside the try, so an unbalanced-bracket exception from RemoveBracket
        /// reaches the caller. Only a null from Calculate becomes ErrMsg and a null return.
        /// </summary>
        public float? DoCalc(string exp, List<float> MeasValues, ref string ErrMsg, bool fTest = false)
        {
            exp = ReplaceStr(exp, MeasValues, fTest);
            Node node = new Node(exp);
            node.Parse();
            float d = 0f;
            
            try{
                d = (float)node.Calculate().Value;
            }
            catch (Exception){
                ErrMsg = "演算出来ません。\r\n式を確認してください";
                return null;
            }
            // Magnitudes below 1E-12 return exactly 0, hiding floating-point residue such as the
            // sine of PI.
            if (Math.Abs(d) < 1E-12)
            {
                return 0f;
            }
            return d;
        }

        /// <summary>
        /// values is read only when fTest is false, so test-mode callers may pass null.
        /// </summary>
        private string ReplaceStr(string str, List<float> values, bool fTest = false)
        {
            str = str.Replace(" ", string.Empty);
            str = str.Replace("SIN", "s");
            str = str.Replace("COS", "c");
            str = str.Replace("TAN", "t");
            str = str.Replace("ABS", "a");
            str = str.Replace("SQRT", "r");
            str = str.Replace("LOG10", "b");
            str = str.Replace("LN", "l");
            str = str.Replace("EXP", "e");
            str = str.Replace("PI", "p");
            str = str.Replace("INT", "i");
            if (fTest)
            {
                str = Regex.Replace(str, "M[0-9]{1,2}", "1");
            }
            else
            {
                for (int i = 0; i < values.Count; i++)
                {
                    // Placeholders are 1-based, so M1 takes values[0]. The lookahead keeps M1 from
                    // matching inside M12. For example, values {2.5, 4} turn "M1*M2" into "2.5*4".
                    str = Regex.Replace(str, "M" + (i + 1).ToString() + "(?![0-9])", Conversions.ToString(values[i]));
                }
            }
            // A formula that starts with a non-digit gets a left operand. "-5" becomes "0-5" and
            // ".5" becomes "0.5", while a function or bracket start such as "s0" becomes "0+s0".
            if (Regex.IsMatch(str, "^[^0-9]"))
            {
                if (Regex.IsMatch(str, "^[-+*/%\\.\\^]"))
                {
                    str = "0" + str;
                }
                else
                {
                    str = "0+" + str;
                }
            }
            return str;
        }

        public bool CheckExpression(string exp, ref string ErrMsg)
        {
            if (!this.CheckBracketCount(exp))
            {
                ErrMsg = "演算式の括弧の数が一致しません";
                return false;
            }
            else
            {
                if (!this.CheckChar(exp))
                {
                    ErrMsg = "解釈できない文字があります";
                    return false;
                }
                return this.DoCalc(exp, default(List<float>), ref ErrMsg, true) != null;
            }
        }

        /// <summary>
        /// Compares only the net count of opening and closing brackets, so ")(" also passes here.
        /// </summary>
        private bool CheckBracketCount(string str)
        {
            int depth = 0;
            for (int i = 0; i < str.Length; i++)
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
            }
            return depth == 0;
        }

        private bool CheckChar(string str)
        {
            str = str.Replace(" ", string.Empty);
            str = str.Replace("SIN", "s");
            str = str.Replace("COS", "c");
            str = str.Replace("TAN", "t");
            str = str.Replace("ABS", "a");
            str = str.Replace("SQRT", "r");
            str = str.Replace("LOG10", "b");
            str = str.Replace("LN", "l");
            str = str.Replace("EXP", "e");
            str = str.Replace("PI", "p");
            str = str.Replace("INT", "i");
            return !Regex.IsMatch(str, "[^0-9sctarlepibM\\+\\-\\*\\/\\%\\.\\^\\(\\)]");
        }

        public string TestExpression(string exp)
        {
            return this.ReplaceStr(exp, null, true);
        }
    }
}
