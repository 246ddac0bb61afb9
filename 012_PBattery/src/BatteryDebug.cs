/*
 * Test-data helpers that generate random readings and dates as display strings. All three value
 * generators share one static Random for the integer and leave the formatting to BatteryConst. The
 * date helpers build one random DateTime through RandomDateTime and format its date part, its time
 * part or both with CommonUtility.
 */
using System;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace PBattery
{
    public static class BatteryDebug
    {
        //static取得用変数
        private static Random mRandom = new Random();

        #region ランダム生成ヘルパメソッド

        /// <summary>
        /// Random.Next excludes its upper bound, so the raw value lies in [_min, _max - 1].
        /// GetValueR turns it into the display string for the given resistance range.
        /// </summary>
        public static string GetRandomValueR(int _min, int _max, EBRangeR r_range)
        {
            //乱数を取得
            int a1 = mRandom.Next(_min, _max);

            //表記用文字列を取得
            string str;
            BatteryConst.GetValueR(a1, r_range, out str); 

            //結果返却
            return str;
        }

        public static string GetRandomValueV(int _min, int _max, EBRangeV v_range)
        {
            //乱数を取得
            int a1 = mRandom.Next(_min, _max);

            //表記用文字列を取得
            string str;
            BatteryConst.GetValueV(a1, v_range, "V1.01", out str);

            //結果返却
            return str;
        }

        public static string GetRandomValueT(int _min, int _max, EBUnitT t_unit)
        {
            //乱数を取得
            int a1 = mRandom.Next(_min, _max);

            //表記用文字列を取得
            string str;
            BatteryConst.GetValueT(a1, t_unit, out str); ;

            //結果返却
            return str;
        }


        /// <summary>
        /// Date and time come from the same random DateTime and are joined with a single space.
        /// </summary>
        public static string RandomDateTimeString()
        {
            //返却用変数
            string rtn = "";

            //文字列を操作するための日付
            DateTime dt_rand = RandomDateTime();

            //yyyy/MM/ddに変換
            string date1 = CommonUtility.GetYYYYMMDD(dt_rand);

            //HH:mm:ssに変換
            string time1 = CommonUtility.GetHHMMSS(dt_rand);

            //結果を返却
            rtn = date1 + " " + time1;
            return rtn;
        }

        public static string RandomDateString()
        {
            //返却用変数
            string rtn = "";

            //文字列を操作するための日付
            DateTime dt_rand = RandomDateTime();

            //yyyy/MM/ddに変換
            string date1 = CommonUtility.GetYYYYMMDD(dt_rand);
            rtn = date1;

            //結果を返却
            return rtn;
        }

        public static string RandomTimeString()
        {
            //返却用変数
            string rtn = "";

            //文字列を操作するための日付
            DateTime dt_rand = RandomDateTime();

            //HH:mm:ssに変換
            string time1 = CommonUtility.GetHHMMSS(dt_rand);
            rtn = time1;

            //結果を返却
            return rtn;
        }

        /// <summary>
        /// span_minute may be negative. Only the time of day is returned, so a sum that crosses
        /// midnight shows the wrapped clock time, for example 23:50 plus 20 minutes gives 00:10:00.
        /// </summary>
        public static string SortedTimeString(DateTime dtStart, int span_minute)
        {
            //返却用変数
            string rtn = "";

            //時刻を加算
            DateTime dt = dtStart.AddMinutes(span_minute);

            //時刻に変換
            string time1 = CommonUtility.GetHHMMSS(dt);
            rtn = time1;

            //結果を返却
            return rtn;
        }

        /// <summary>
        /// Next's exclusive upper bounds keep hour in 1..22 and minute and second in 1..58, so the
        /// time part is never exactly midnight.
        /// </summary>
        public static DateTime RandomDateTime()
        {
            //乱数生成
            Random r1 = new Random();
            int hour = r1.Next(1, 23);
            int minute = r1.Next(1, 59);
            int second = r1.Next(1, 59);

            //年月日・時分秒を生成
            DateTime dt_start = new DateTime(2013, 1, 1, 0, 0, 0);
            dt_start = dt_start.AddHours(hour);
            dt_start = dt_start.AddMinutes(minute);
            dt_start = dt_start.AddSeconds(second);

            //2013/1/1から今日までの経過日数を取得
            Random r2 = new Random();
            // Days truncates the span. DateTime.Today is at midnight while dt_start carries a
            // time, so the difference is a day short of the calendar count. For example, 10
            // calendar days with a 05:00 start give 9 days, and Next(9) then adds 0 to 8 days.
            int spanDay = (DateTime.Today - dt_start).Days;

            //任意の日数後の日付を取得
            return dt_start.AddDays(r2.Next(spanDay));
        }

        #endregion
    }
}
