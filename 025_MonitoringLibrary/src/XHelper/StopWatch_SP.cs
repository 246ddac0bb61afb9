/*
 * Times work with one Stopwatch and writes the elapsed seconds plus a label to Trace at each lap.
 */
using System.Diagnostics;

namespace MonitoringLibrary.XHelper
{
    /// <summary>
    /// 処理時間の計測(開始からの経過時間をラップごとにトレース出力する)
    /// </summary>
    public class StopWatch_SP
    {
        private readonly Stopwatch mStopwatch = new Stopwatch();

        public void Start_timer()
        {
            // Restart zeroes the count, so every Start_timer begins a fresh measurement.
            mStopwatch.Restart();
        }

        public void Stop_timer()
        {
            mStopwatch.Stop();
        }

        public void Lap_time(string label)
        {
            // Elapsed is read without stopping, so laps are cumulative from Start_timer. F3 gives
            // three decimals; 2.5 s prints as 2.500s followed by the label.
            Trace.WriteLine(string.Format("{0:F3}s {1}", mStopwatch.Elapsed.TotalSeconds, label));
        }
    }
}
