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

        public float? DoCalc(string exp, List<float> MeasValues, ref string ErrMsg, bool fTest = false)
        {
            float? result;
            exp = ReplaceStr(exp, MeasValues, fTest);
            Node node = new Node(exp);
            node.Parse();
            float d = 0f;
            
            try{
                d = (float)node.Calculate().Value;
            }
            catch (Exception){
                ErrMsg = "演算出来ません。\r\n式を確認してください";
                result = default(float?);
                return result;
            }
            if (Math.Abs((float)(d)) < 1E-12)
            {
                result = 0f;
                return result;
            }
            result = d;
            return result;
        }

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
                int num = values.Count;
                for (int i = 0; i < num; i++)
                {
                    str = Regex.Replace(str, "M" + (i + 1).ToString() + "(?![0-9])", Conversions.ToString(values[i]));
                }
            }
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
            bool result;
            if (!this.CheckBracketCount(exp))
            {
                ErrMsg = "演算式の括弧の数が一致しません";
                result = false;
                return result;
            }
            else
            {
                if (!this.CheckChar(exp))
                {
                    ErrMsg = "解釈できない文字があります";
                    result = false;
                    return result;
                }
                float? num = this.DoCalc(exp, default(List<float>), ref ErrMsg, true);
                result = (num != null);
            }
            return result;
        }

        private bool CheckBracketCount(string str)
        {
            bool result;
            int num = 0;
            int num2 = str.Length;
            for (int i = 0; i < num2; i++)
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
            }
            if (num != 0)
            {
                result = false;
            }
            else
            {
                result = true;
            }
            return result;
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
            bool result;
            if (Regex.IsMatch(str, "[^0-9sctarlepibM\\+\\-\\*\\/\\%\\.\\^\\(\\)]"))
            {
                result = false;
            }
            else
            {
                result = true;
            }
            return result;
        }

        public string TestExpression(string exp)
        {
            exp = this.ReplaceStr(exp, null, true);
            return exp;
        }
    }
}
