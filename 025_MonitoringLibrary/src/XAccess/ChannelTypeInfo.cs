/*
 * Pairs a ChannelInfo.ChannelType with a display name that is fixed from resource strings at
 * construction, and ToString returns that name so the object can be shown directly.
 */
using System;

namespace MonitoringLibrary.XAccess
{
    public class ChannelTypeInfo
    {
        private ChannelInfo.ChannelType mType;
        private string mName;

        public ChannelInfo.ChannelType Type
        {
            get { return mType; }
        }

        public string Name
        {
            get { return mName; }
        }

        public ChannelTypeInfo(ChannelInfo.ChannelType type)
        {
            mType = type;
            mName = GetChannelTypeName(type);
        }

        public override string ToString()
        {
            return mName;
        }

        /// <summary>
        /// Normal uses its own resource text; every other type fills the order number into the
        /// harmonic text, e.g. TH_5 passes 5.
        /// </summary>
        string GetChannelTypeName(ChannelInfo.ChannelType type)
        {
            string typeName = "";
            if (type == ChannelInfo.ChannelType.Normal)
            {
                typeName =  Properties.Resources.Txt_Channel_NormalItem;
            }
            else
            {
                typeName = string.Format(Properties.Resources.Txt_Th_HarmonicComponents, (int)type);
            }

            return typeName;
        }
    }
}
