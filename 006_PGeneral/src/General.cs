/*
 * Holds two views of measurement data: a serializable tree of records (General, then GData, then
 * GResult, then GValue) and a flattened table builder (GeneralCSV) that groups readings by their
 * combination of model, instrument, function, mode, status, filter and unit. General can remove
 * data entries by 1-based position and can deep-copy its list. GeneralCSV.Add is the entry point
 * for the table. Each call records a timestamp for a data number in a shared master dictionary and
 * creates a group for an unseen combination, seeded from that dictionary. It then stores the value
 * in the matching group and gives every other group an empty entry for that number, so all groups
 * share the same data numbers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

using BRILAVEL.GENNECT.One.Common.Utilities;
using PGeneral.Helper;

namespace PGeneral
{
    [DataContract]
    public class General : PluginContract.StandardContent, ICloneable
    {
        [DataMember(Name = "data", Order = 1)]
        public List<GData> DataList { get; set; }

        /// <summary>
        /// Removes the entries whose 1-based position appears in _delete_num and returns true, even
        /// when no position matched. Positions past the end are ignored. For example, with 4
        /// entries, {2, 4} keeps the entries at positions 1 and 3. The method returns false and
        /// leaves the list alone when the list is null or empty or no numbers are given.
        /// </summary>
        public Boolean Delete(IEnumerable<Int64> _delete_num)
        {
            Boolean ret_value = false;

            if (this.DataList == null) return ret_value;
            if (this.DataList.Count == 0) return ret_value;

            // The Any() check comes first because Min() throws on an empty sequence. Any number
            // below 1 aborts the call before anything is removed.
            if (_delete_num.Any() && _delete_num.Min() < 1) { throw new InvalidOperationException(); }

            // _delete_num is enumerated several times: by Any, Min and Count, and by Contains once
            // per entry.
            int count = _delete_num.Count();
            if (count == 0) return ret_value;

            Int64 data_count = this.DataList.Count;
            List<General.GData> res_datas = new List<General.GData>();

            for (int k = 0; k < data_count; k++)
            {
                // k + 1 turns the 0-based index into the 1-based number the caller passes.
                if (_delete_num.Contains(k + 1)) continue;
                res_datas.Add(this.DataList[k]);
            }

            // The list is replaced by a new list rather than edited in place, so other holders of
            // the old list still see all its entries.
            this.DataList = res_datas;
            ret_value = true;
            return ret_value;
        }

        public Object Clone()
        {
            General result = new General();
            // Only DataList is copied. Members inherited from StandardContent keep the values a
            // new General starts with.
            result.DataList = this.DataList.DeepClone();

            return result;
        }

        [Serializable]
        [DataContract]
        public class GData
        {
            [DataMember(Name = "date", Order = 1)]
            public String Date { get; set; }

            [DataMember(Name = "time", Order = 2)]
            public String Time { get; set; }

            [DataMember(Name = "comment", Order = 3)]
            public String Comment { get; set; }

            [DataMember(Name = "results", Order = 4)]
            public List<GResult> ResultList { get; set; }

            /// <summary>
            /// Linear search that returns the first result whose Model and Instrument both equal
            /// the arguments, or null when none does.
            /// </summary>
            public GResult GetResult(String _model, String _instrument)
            {
                GResult result = null;

                foreach (GResult temp in this.ResultList)
                {
                    if (_model == temp.Model && _instrument == temp.Instrument)
                    {
                        result = temp;
                        break;
                    }
                }

                return result;
            }

            [Serializable]
            [DataContract]
            public class GResult
            {
                [DataMember(Name = "Model", Order = 1)]
                public String Model { get; set; }

                [DataMember(Name = "instrument", Order = 2)]
                public String Instrument { get; set; }

                [DataMember(Name = "rf_strength", Order = 3)]
                public String RfStrength { get; set; }

                [DataMember(Name = "battery_level", Order = 4)]
                public String BatteryLevel { get; set; }

                [DataMember(Name = "bg_color", Order = 5)]
                public String BgColor { get; set; }

                [DataMember(Name = "segment", Order = 6)]
                public String Segment { get; set; }

                [DataMember(Name = "values", Order = 7)]
                public List<GValue> ValueList { get; set; }

                [Serializable]
                [DataContract]
                public class GValue
                {
                    [DataMember(Name = "value", Order = 1)]
                    public String Value { get; set; }

                    [DataMember(Name = "si", Order = 2)]
                    public String Si { get; set; }

                    [DataMember(Name = "unit", Order = 3)]
                    public String Unit { get; set; }

                    [DataMember(Name = "function", Order = 4)]
                    public String Function { get; set; }

                    [DataMember(Name = "mode", Order = 5)]
                    public String Mode { get; set; }

                    [DataMember(Name = "status1", Order = 6)]
                    public String Status_1 { get; set; }

                    [DataMember(Name = "status2", Order = 7)]
                    public String Status_2 { get; set; }
                }
            }
        }
    }

    public class GeneralCSV
    {
        /// <summary>
        /// Maps every data number passed to Add to a placeholder that holds only its timestamp.
        /// Each new group starts as a copy of it, so it has entries for numbers added before it
        /// existed.
        /// </summary>
        private Dictionary<Int64, GResultCSV.GDataCSV> mMasterDictionary;

        public List<GResultCSV> Results { get; set; }

        public GeneralCSV( )
        {
            this.Results = new List<GResultCSV>();
            this.mMasterDictionary = new Dictionary<long, GResultCSV.GDataCSV>();
        }

        /// <summary>
        /// Returns the largest DataDictionary count across all groups, skipping null dictionaries,
        /// or 0 when there are no groups.
        /// </summary>
        public int GetMaxDataCount()
        {
            int result = 0;

            if (this.Results == null){ return result; }
            if (this.Results.Count == 0) { return result; }

            foreach (GeneralCSV.GResultCSV temp in this.Results)
            {
                if (temp.DataDictionary == null) { continue; }
                if (temp.DataDictionary.Count > result)
                {
                    result = temp.DataDictionary.Count;
                }
            }

            return result;
        }

        public void SortResult( )
        {
            if (this.Results == null) { return; }
            if (this.Results.Count == 0) { return; }

            try
            {
                // Descending on every key, so for Filter, groups with true come before false.
                // ToList runs the sort inside the try, so any exception is swallowed and Results
                // keeps its previous order.
                IOrderedEnumerable<GeneralCSV.GResultCSV> ordered_list = this.Results.OrderByDescending(a => a.Model)
                                                                                     .ThenByDescending(a => a.Instrument)
                                                                                     .ThenByDescending(a => a.Function)
                                                                                     .ThenByDescending(a => a.Mode)
                                                                                     .ThenByDescending(a => a.Status)
                                                                                     .ThenByDescending(a => a.Filter)
                                                                                     .ThenByDescending(a => a.Unit);
                this.Results = ordered_list.ToList();
            }
            catch
            { }
        }

        /// <summary>
        /// Returns without any change when Results is null or the date and time do not parse.
        /// </summary>
        public void Add(Int64 _data_num, String _model, String _instrument, String _func, String _mode, String _status, Boolean _filter, String _unit,
                        String _date, String _time, String _si, String _disp_value, string _comment, List<String> _list_seg
            )
        {
            DateTime datetime = new DateTime();
            if(this.Results == null) { return; }

            // Date and time are joined with one space and parsed with the current culture's rules.
            Boolean datetime_result = DateTime.TryParse(String.Format("{0} {1}", _date, _time), out datetime);
            if (!datetime_result) { return; }

            // A repeated data number replaces its master placeholder with one carrying the new
            // timestamp.
            this.mMasterDictionary[_data_num] = new GeneralCSV.GResultCSV.GDataCSV();
            this.mMasterDictionary[_data_num].Datetime = datetime;

            Boolean new_instance = this.IsNewCombination(_model, _instrument, _func, _mode, _status, _filter, _unit);
            if (new_instance)
            {
                GeneralCSV.GResultCSV new_csv_result = new GResultCSV();
                // The new group copies the master dictionary, which already contains this call's
                // data number. The loop below then overwrites that entry with the real value.
                new_csv_result.Initialize(_data_num, _model, _instrument, _func, _mode, _status, _filter, _unit, this.mMasterDictionary);

                this.Results.Add(new_csv_result);
            }

            foreach (GeneralCSV.GResultCSV temp in this.Results)
            {
                if (temp.CheckAccordance(_model, _instrument, _func, _mode, _status, _filter, _unit))
                {
                    String value = PGeneralConst.GetDoubleValueString(_disp_value, _si);
                    temp.AddData(_data_num, datetime, value, _comment, _list_seg);
                }
                else
                {
                    // Keeps an existing entry from being blanked. For example, Add(1, combination
                    // A) and then Add(2, combination B) give A a blank entry for 2 with the second
                    // timestamp. B gets a blank placeholder for 1 with the first timestamp and the
                    // value for 2.
                    if (temp.CheckDateNumberExist(_data_num)) { continue; }

                    // The padding entry carries the timestamp but an empty value, an empty comment
                    // and no segments.
                    temp.AddData(_data_num, datetime, "", "", new List<String>());
                }
            }
        }

        /// <summary>
        /// Returns true when no existing group matches all seven keys. The empty-list branch gives
        /// the same answer the loop would.
        /// </summary>
        private Boolean IsNewCombination(String _model, String _instrument, String _func, String _mode, String _status, Boolean _filter, String _unit)
        {
            Boolean result = false;

            if (this.Results.Count == 0)
            {
                result = true;
            }
            else
            {
                result = true;
                foreach (GeneralCSV.GResultCSV temp in this.Results)
                {
                    if (temp.CheckAccordance(_model, _instrument, _func, _mode, _status, _filter, _unit))
                    {
                        result = false;
                        break;
                    }
                }
            }
            return result;
        }

        public class GResultCSV
        {
            public String Model { get; set; }
            public String Instrument { get; set; }
            public String Function { get; set; }
            public String Mode { get; set; }
            public String Status { get; set; }
            public Boolean Filter { get; set; }
            public String Unit { get; set; }
            public Dictionary<Int64 ,GDataCSV> DataDictionary { get; set; }

            public GResultCSV( )
            {
                this.Model = "";
                this.Instrument = "";
                this.Function = "";
                this.Mode = "";
                this.Status = "";
                this.Filter = false;
                this.Unit = "";
                this.DataDictionary = new Dictionary<Int64, GDataCSV>();
            }

            /// <summary>
            /// True only when all seven keys are equal. Strings are compared by ordinal equality,
            /// so case and whitespace differences make a separate group.
            /// </summary>
            public Boolean CheckAccordance(String _model, String _instrument, String _func, String _mode, String _status, Boolean _filter, String _unit)
            {
                Boolean result = false;

                if (this.Model == _model && this.Instrument == _instrument &&
                    this.Function == _func && this.Mode == _mode &&
                    this.Status == _status && this.Filter == _filter && this.Unit == _unit)
                { result = true; }

                return result;
            }

            /// <summary>
            /// Returns false for a null or empty dictionary without calling ContainsKey.
            /// </summary>
            public Boolean CheckDateNumberExist(Int64 _data_num)
            {
                Boolean result = false;

                if (this.DataDictionary == null) { return result; }
                if (this.DataDictionary.Count == 0) { return result; }

                result = this.DataDictionary.ContainsKey(_data_num);

                return result;
            }

            /// <summary>
            /// Replaces any existing DataDictionary. The copy is a new dictionary holding the same
            /// GDataCSV objects as the master, and AddData swaps entries rather than editing them.
            /// </summary>
            public void Initialize(Int64 _data_num, String _model, String _instrument, String _func, String _mode, String _status, Boolean _filter, String _unit,
                                   Dictionary<Int64, GeneralCSV.GResultCSV.GDataCSV> _list_master)
            {
                this.Model = _model;
                this.Instrument = _instrument;
                this.Function = _func;
                this.Mode = _mode;
                this.Status = _status;
                this.Filter = _filter;
                this.Unit = _unit;
                this.DataDictionary = new Dictionary<Int64, GResultCSV.GDataCSV>(_list_master);
            }

            /// <summary>
            /// Overwrites any entry for the same data number. The new entry keeps the caller's
            /// segment list object, not a copy.
            /// </summary>
            public void AddData(Int64 _data_num, DateTime _datetime, String _value, String _comment, List<String> _list_seg)
            {
                this.DataDictionary[_data_num] = new GResultCSV.GDataCSV(_datetime, _value, _comment, _list_seg);
            }
            public class GDataCSV
            {
                public DateTime Datetime { get; set; }
                public String Value { get; set; }
                public String Comment { get; set; }
                public List<String> SegmentList { get; set; }

                /// <summary>
                /// Used for master placeholders. Add sets Datetime right after creating one.
                /// </summary>
                public GDataCSV( )
                {
                    this.Datetime = new DateTime();
                    this.Value = "";
                    this.Comment = "";
                    this.SegmentList = new List<string>();
                }

                public GDataCSV(DateTime _datetime, string _value, string _comment, List<String> _seg_list)
                {
                    this.Datetime = _datetime;
                    this.Value = _value;
                    this.Comment = _comment;
                    this.SegmentList = _seg_list;
                }
            }
        }
    }
}
