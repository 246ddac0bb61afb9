using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;

namespace BRILAVEL.GENNECT.One.Common.Model
{
    /// <summary>
    /// The common header of one data set in the data bank. A header file is a JSON array of these
    /// (see CommonHeaderUtility for the file and folder rules).
    /// </summary>
    [DataContract]
    public class CommonHeaderBase
    {
        [DataMember(Name = "title", Order = 6)] public string Title { get; set; } = "";
    }

    [DataContract]
    public class CommonHeader : CommonHeaderBase
    {
        [DataMember(Name = "uuid", Order = 0)] public string Uuid { get; set; } = "";
        [DataMember(Name = "type", Order = 1)] public string Type { get; set; } = "";
        [DataMember(Name = "folder", Order = 2)] public string Folder { get; set; } = "";
        [DataMember(Name = "co_folders", Order = 3)] public List<string> CoFolders { get; set; } = new List<string>();
        [DataMember(Name = "group_path", Order = 4)] public string GroupPath { get; set; } = "";
        [DataMember(Name = "data_group_db", Order = 5)] public int DataGroupDB { get; set; }
        [DataMember(Name = "comment", Order = 7)] public string Comment { get; set; } = "";
        [DataMember(Name = "datetime", Order = 8)] public string Datetime { get; set; } = "";
        [DataMember(Name = "date", Order = 9)] public string Date { get; set; } = "";
        [DataMember(Name = "time", Order = 10)] public string Time { get; set; } = "";
        [DataMember(Name = "model", Order = 11)] public List<string> Model { get; set; } = new List<string>();
        [DataMember(Name = "serial", Order = 12)] public List<string> Serial { get; set; } = new List<string>();
        [DataMember(Name = "instrument", Order = 13)] public List<string> Instrument { get; set; } = new List<string>();
        [DataMember(Name = "tag", Order = 14)] public List<string> Tag { get; set; } = new List<string>();
        [DataMember(Name = "gps", Order = 15)] public List<string> Gps { get; set; } = new List<string>();
        [DataMember(Name = "additional", Order = 16)] public List<string> Additional { get; set; } = new List<string>();
        [DataMember(Name = "check", Order = 17)] public bool Check { get; set; }

        /// <summary>
        /// Makes the records that register this header in the host's database: the grid row
        /// (one per data set, keyed "uuid") and its metadata row (the list fields as JSON arrays).
        /// A new uuid is given when the header has none. The row list gets one entry per checked
        /// group (group id and uuid); column, sdata and mdata hold nothing for a common header.
        /// </summary>
        public void CreateDbInsertRecord(ref Dictionary<string, object> grid, ref Dictionary<string, object> metadata,
            ref List<Dictionary<string, object>> column, ref List<Dictionary<string, object>> row,
            ref List<Dictionary<string, object>> sdata, ref List<Dictionary<string, object>> mdata, List<int> checkedGroups)
        {
            string uuid = string.IsNullOrEmpty(Uuid) ? Guid.NewGuid().ToString() : Uuid;
            grid = grid ?? new Dictionary<string, object>();
            metadata = metadata ?? new Dictionary<string, object>();
            column = column ?? new List<Dictionary<string, object>>();
            row = row ?? new List<Dictionary<string, object>>();
            sdata = sdata ?? new List<Dictionary<string, object>>();
            mdata = mdata ?? new List<Dictionary<string, object>>();

            grid["uuid"] = uuid;
            grid["type"] = Type ?? "";
            grid["title"] = Title ?? "";
            grid["comment"] = Comment ?? "";
            grid["date"] = Date ?? "";
            grid["time"] = Time ?? "";
            grid["folder"] = Folder ?? "";
            grid["group_path"] = GroupPath ?? "";
            grid["import_group"] = DataGroupDB;
            grid["checked"] = Check;

            metadata["uuid"] = uuid;
            metadata["model"] = JsonSerializer.Serialize(Model ?? new List<string>());
            metadata["serial"] = JsonSerializer.Serialize(Serial ?? new List<string>());
            metadata["instrument"] = JsonSerializer.Serialize(Instrument ?? new List<string>());
            metadata["tag"] = JsonSerializer.Serialize(Tag ?? new List<string>());
            metadata["gps"] = JsonSerializer.Serialize(Gps ?? new List<string>());
            metadata["additional"] = JsonSerializer.Serialize(Additional ?? new List<string>());
            metadata["co_folders"] = JsonSerializer.Serialize(CoFolders ?? new List<string>());

            if (checkedGroups != null)
            {
                foreach (int group in checkedGroups)
                {
                    row.Add(new Dictionary<string, object> { { "group_id", group }, { "uuid", uuid } });
                }
            }
        }
    }
}
