/*
 * Keeps tallies of judgement results in three groups: an overall group and groups suffixed R and
 * V. Each group counts pass, warning, off and no-judge results, and all but V also count fail. The
 * class only stores the numbers; callers update them through the setters and reset them with
 * Clear.
 */
namespace PBattery
{
    // ##########################################
    // JudgeCount
    public class BatteryJudgeCount
    {
        private int mPass = 0;
        private int mWarn = 0;
        private int mFail = 0;
        private int mOff = 0;
        private int mNoJudge = 0;

        private int mPassR = 0;
        private int mWarnR = 0;
        private int mFailR = 0;
        private int mOffR = 0;
        private int mNoJudgeR = 0;

        /// <summary>
        /// The V group has no fail counter, which matches GetArgbColorV choosing only a normal or
        /// warning colour.
        /// </summary>
        private int mPassV = 0;
        private int mWarnV = 0;
        private int mOffV = 0;
        private int mNoJudgeV = 0;

        public int Pass { get { return mPass; } set { mPass = value; } }
        public int Warn { get { return mWarn; } set { mWarn = value; } }
        public int Fail { get { return mFail; } set { mFail = value; } }
        public int Off { get { return mOff; } set { mOff = value; } }
        public int NoJudge { get { return mNoJudge; } set { mNoJudge = value; } }

        public int PassR { get { return mPassR; } set { mPassR = value; } }
        public int WarnR { get { return mWarnR; } set { mWarnR = value; } }
        public int FailR { get { return mFailR; } set { mFailR = value; } }
        public int OffR { get { return mOffR; } set { mOffR = value; } }
        public int NoJudgeR { get { return mNoJudgeR; } set { mNoJudgeR = value; } }

        public int PassV { get { return mPassV; } set { mPassV = value; } }
        public int WarnV { get { return mWarnV; } set { mWarnV = value; } }
        public int OffV { get { return mOffV; } set { mOffV = value; } }
        public int NoJudgeV { get { return mNoJudgeV; } set { mNoJudgeV = value; } }

        public BatteryJudgeCount()
        {
        }
        /// <summary>
        /// The Off and NoJudge counters of every group are not parameters here and stay zero.
        /// </summary>
        public BatteryJudgeCount(int nPass, int nWarn, int nFail,
                            int nPassR, int nWarnR, int nFailR,
                            int nPassV, int nWarnV)
        {
            mPass = nPass;
            mWarn = nWarn;
            mFail = nFail;

            mPassR = nPassR;
            mWarnR = nWarnR;
            mFailR = nFailR;

            mPassV = nPassV;
            mWarnV = nWarnV;
        }
        /// <summary>
        /// Resets all fourteen counters, including the Off and NoJudge ones that the eight-argument
        /// constructor never sets.
        /// </summary>
        public void Clear()
        {
            mPass = 0;
            mWarn = 0;
            mFail = 0;
            mOff = 0;
            mNoJudge = 0;

            mPassR = 0;
            mWarnR = 0;
            mFailR = 0;
            mOffR = 0;
            mNoJudgeR = 0;

            mPassV = 0;
            mWarnV = 0;
            mOffV = 0;
            mNoJudgeV = 0;

        }
    }

}
