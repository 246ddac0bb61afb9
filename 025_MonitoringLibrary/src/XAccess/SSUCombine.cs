/*
 * Keeps two in-memory lookup lists. One ties a device's model and serial to a communication ID and
 * a module ID. The other ties a model, serial and channel ID to those IDs plus a measurement
 * member index. The string-keyed set methods append a new row and store a hash of the keys joined
 * with '#'. The lookups scan a list and return the first matching row, or fill out parameters that
 * stay zero or empty when nothing matches. The remove methods delete every row for a ComID/ModID
 * pair, and RemoveAllCombineTable empties both lists.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace MonitoringLibrary.XAccess
{
    /// <summary>モデル・シリアルandComID・ModID
    /// 
    /// </summary>
    [Serializable]
    public class SSUCombine
    {
        /// <summary>
        /// Rows that link ComID/ModID to model/serial. The property returns this same list object,
        /// so callers can add to or change it directly.
        /// </summary>
        private List<MeasurementCombineTable> m_MeasurementCombineList = new List<MeasurementCombineTable>();
        public List<MeasurementCombineTable> MeasurementCombineList { get { return m_MeasurementCombineList; } }

        /// <summary>
        /// Channel-level rows, each also holding a measurement member index.
        /// </summary>
        private List<MeasItemCombineTable> m_MeasItemCombineList = new List<MeasItemCombineTable>();
        public List<MeasItemCombineTable> MeasItemCombineList { get { return m_MeasItemCombineList; } }

        public SSUCombine()
        {
        }

        /// <summary>
        /// Returns the model and serial of the first row whose ComID and ModID both match. With no
        /// match, both out values stay empty strings.
        /// </summary>
        public void GetModelSerial(int _ComID, int _ModID, out string Model, out string Serial)
        {
            Model = "";
            Serial = "";
            MeasurementCombineTable data = m_MeasurementCombineList.Find(li => li.ComID == _ComID && li.ModID == _ModID);
            if( data != null )
            {
                Model = data.Model;
                Serial = data.Serial;
            }
        }

        public void GetComModID(int ModelSerialhashCode, out int ComID, out int ModID)
        {
            ComID = 0;
            ModID = 0;
        }

        /// <summary>
        /// モデルとシリアルから
        /// 接続されているComIDを取得する
        /// </summary>
        /// <param name="_Model"></param>
        /// <param name="_Serial"></param>
        /// <returns></returns>
        public int GetComIDfromModelSerial(string _Model, string _Serial)
        {
            int ComID = 0;
            int ModID = 0;
            // Goes through the string overload, so the model is a substring match and a miss
            // yields 0.
            this.GetComModID(_Model, _Serial, out ComID, out ModID);
            return ComID;
        }


        #region I/F SingleMeasFuncChecker.cs

        /// <summary>モデルとシリアルから
        /// ComIDとModIDを取得する
        /// </summary>
        /// <param name="_Model"></param>
        /// <param name="_Serial"></param>
        /// <param name="ComID"></param>
        /// <param name="ModID"></param>
        public void GetComModID(string _Model, string _Serial, out int ComID, out int ModID)
        {
            ComID = 0;
            ModID = 0;
            // The model matches when the stored model contains the given text, so "AB" finds a row
            // stored as "AB-100". The serial must be equal. Find returns the earliest such row in
            // insertion order.
            MeasurementCombineTable data = m_MeasurementCombineList.Find(li => li.Model.Contains(_Model) && li.Serial == _Serial);
            if (data != null)
            {
                ComID = data.ComID;
                ModID = data.ModID;
            }
        }

        public void GetModelSerialChIndex(int ComID, int ModID, int MeasMemberIndex, out string Model, out string Serial, out string ChId)
        {
            Model = "";
            Serial = "";
            ChId = "";
        }
        
        public void GetComModIDChIndex(int ModelSerialChIdHashCode, out int ComID, out int ModID, out int measMemberIndex)
        {
            ComID = 0;
            ModID = 0;
            measMemberIndex = 0;
        }

        public void GetComModIDChIndex(string _Model, string _Serial, string _ChId, out int ComID, out int ModID, out int measMemberIndex)
        {
            ComID = 0;
            ModID = 0;
            measMemberIndex = 0;
            // Uses the same substring rule for the model as GetComModID, with serial and channel
            // ID compared exactly. On a miss, all three outputs stay 0.
            MeasItemCombineTable data = m_MeasItemCombineList.Find(li => li.Model.Contains(_Model) && li.Serial == _Serial && li.ChId == _ChId);
            if( data != null )
            {
                ComID = data.ComID;
                ModID = data.ModID;
                measMemberIndex = data.MeasMemberIndex;
            }
        }

        public bool SetModelSerial(int ComID, int ModID, string Model, string Serial)
        {
            bool ret = true;
            return ret;
        }

        public bool SetComModID(int ModelSerialhashCode, int ComID, int ModID)
        {
            bool ret = true;

            return ret;
        }

        /// <summary>
        /// ModelとシリアルにComIDとModIDをセットする
        /// </summary>
        /// <param name="_Model"></param>
        /// <param name="_Serial"></param>
        /// <param name="_ComID"></param>
        /// <param name="_ModID"></param>
        public bool SetComModID(string _Model, string _Serial, int _ComID, int _ModID)
        {
            // A new row is appended on every call without checking for an existing pair, so
            // repeated calls leave duplicates and the lookups return the earliest one.
            MeasurementCombineTable data = new MeasurementCombineTable();
            data.Model = _Model;
            data.Serial = _Serial;
            data.ComID = _ComID;
            data.ModID = _ModID;
            // The '#' separator keeps distinct pairs apart before hashing: model "A" with serial
            // "B1" gives "A#B1", while "AB" with "1" gives "AB#1".
            data.ModelSerialHashCode = string.Format("{0}#{1}", _Model, _Serial).GetHashCode();
            m_MeasurementCombineList.Add(data);

            return true;
        }

        public bool SetModelSerialChIndex(int ComID, int ModID, int MeasMemberIndex, string Model, string Serial, string ChId)
        {
            return true;
        }

        public bool SetComModChID(int ModelSerialChIdHashCode, int ComID, int ModID, int MeasMemberIndex)
        {
            return true;
        }

        /// <summary>
        /// Modelとシリアル、ChIdに
        /// ComID、ModID、MeasMemberIdexをセットする
        /// </summary>
        /// <param name="_Model"></param>
        /// <param name="_Serial"></param>
        /// <param name="_ChId"></param>
        /// <param name="_ComID"></param>
        /// <param name="_ModID"></param>
        /// <param name="_MeasMemberIndex"></param>
        public bool SetComModChID(string _Model, string _Serial, string _ChId, int _ComID, int _ModID, int _MeasMemberIndex)
        {
            MeasItemCombineTable data = new MeasItemCombineTable();
            data.Model = _Model;
            data.Serial = _Serial;
            data.ChId = _ChId;
            data.ComID = _ComID;
            data.ModID = _ModID;
            data.MeasMemberIndex = _MeasMemberIndex;
            // The three keys are joined the same way before hashing, for example "M1#S2#CH3".
            data.ModelSerialChIdHashCode = string.Format("{0}#{1}#{2}", _Model, _Serial, _ChId).GetHashCode();
            m_MeasItemCombineList.Add(data);

            return true;
        }
        #endregion

        #region I/F SSCommToSSU.cs

        public MeasurementCombineTable GetMeasurementCombineTable(int _ComID, int _ModID)
        {
            // Exact match on both IDs. Returns null when no row matches.
            return m_MeasurementCombineList.Find(li => li.ComID == _ComID && li.ModID == _ModID);
        }

        public MeasurementCombineTable GetMeasurementCombineTable(int _ModelSerialHashCode)
        {
            // Compares only the stored hash, so when two key texts share a hash value, the earlier
            // row is returned.
            return m_MeasurementCombineList.Find(li => li.ModelSerialHashCode == _ModelSerialHashCode);
        }

        public MeasurementCombineTable GetMeasurementCombineTable(string _Model, string _Serial)
        {
            // Unlike GetComModID, the model here must equal the stored text exactly. Returns null
            // on a miss.
            return m_MeasurementCombineList.Find(li => li.Model == _Model && li.Serial == _Serial);
        }


        public MeasItemCombineTable GetMeasItemCombineTable(int _ComID, int _ModID, int _ChID)
        {
            return null;
        }

        public MeasItemCombineTable GetMeasItemCombineTable(int _ComModChHashCode)
        {
            return null;
        }

        public bool RemoveMeasurementCombineTable(int _ComID, int _ModID)
        {
            // Returns false only when the list reference is null. Otherwise it returns true, even
            // when no row matched.
            if( m_MeasurementCombineList == null )
            {
                return false;
            }
            // Indices are collected first because removing rows inside the forward loop would
            // shift later rows down and skip adjacent matches.
            List<int> removeList = new List<int>();
            for ( int i = 0; i < m_MeasurementCombineList.Count; i++ )
            {
                if (m_MeasurementCombineList[i].ComID == _ComID && m_MeasurementCombineList[i].ModID == _ModID)
                {
                    removeList.Add(i);
                }
            }
            removeList.Sort();
            // Removing from the highest index down keeps the remaining stored indices valid. For
            // example, matches at 1 and 3 remove index 3, then index 1.
            for( int i = removeList.Count - 1; i >= 0; i-- )
            {
                m_MeasurementCombineList.RemoveAt(removeList[i]);
            }
            return true;

        }

        /// <summary>
        /// Drops every channel row for the ComID/ModID pair, whatever its channel or member index,
        /// using the same collect-then-remove-backward steps.
        /// </summary>
        public bool RemoveMeasItemCombineTable(int _ComID, int _ModID)
        {
            if (m_MeasItemCombineList == null)
            {
                return false;
            }
            List<int> removeList = new List<int>();
            for (int i = 0; i < m_MeasItemCombineList.Count; i++)
            {
                if (m_MeasItemCombineList[i].ComID == _ComID && m_MeasItemCombineList[i].ModID == _ModID)
                {
                    removeList.Add(i);
                }
            }
            removeList.Sort();
            for (int i = removeList.Count - 1; i >= 0; i--)
            {
                m_MeasItemCombineList.RemoveAt(removeList[i]);
            }
            return true;
        }

        /// <summary>
        /// Clears both lists in place, so references obtained earlier through the list properties
        /// also see them empty.
        /// </summary>
        public void RemoveAllCombineTable()
        {
            if (m_MeasurementCombineList != null )
            {
                m_MeasurementCombineList.Clear();
            }
            if (m_MeasItemCombineList != null)
            {
                m_MeasItemCombineList.Clear();
            }
        }

        #endregion

    }

    /// <summary>
    /// Row type for the model/serial list. SetComModID fills ModelSerialHashCode from the
    /// "Model#Serial" text.
    /// </summary>
    [Serializable]
    public class MeasurementCombineTable
    {
        public int ComID;
        public int ModID;
        public string Model;
        public string Serial;
        public int ModelSerialHashCode;
    }

    /// <summary>
    /// Row type for the channel list. SetComModChID fills ModelSerialChIdHashCode from the
    /// "Model#Serial#ChId" text.
    /// </summary>
    [Serializable]
    public class MeasItemCombineTable
    {
        public int ComID;
        public int ModID;
        public int MeasMemberIndex;
        public string Model;
        public string Serial;
        public string ChId;
        public int ModelSerialChIdHashCode;
    }
}
