using System;

namespace PLoggingViewer.XHelper
{
	/// <summary>
	/// Exp2Value()
	/// 指数表現値を数値に変換する。
	/// </summary>
	public static class Exp2Value
	{
        /// <summary>
        /// ROUNDDOWN 機能
        /// </summary>
        /// <param name="dValue"></param>
        /// <param name="iDigits"></param>
        /// <returns></returns>
        internal static double ToRoundDown(double dValue, int iDigits)
        {
            double dCoef = System.Math.Pow(10, iDigits);

            return dValue > 0 ?
                System.Math.Floor(dValue * dCoef) / dCoef :
                System.Math.Ceiling(dValue * dCoef) / dCoef;
        }
	}
}
