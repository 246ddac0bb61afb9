/*
 * Holds the state of one real-time logging view. That state covers string-keyed dictionaries for
 * common headers, RealTimeLogging_Data, RealTimeLogging_DataEx, content paths, edit flags and
 * images, plus a selection key, logging settings and a graph color cycle. The constructor creates
 * every dictionary empty and sets a fresh GUID string as the selection key; property setters can
 * replace any of them wholesale. AddController only stores the controller reference.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using PluginContract;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using System.Runtime.Serialization.Json;
using BRILAVEL.GENNECT.One.Common.View;
using GENNECTXHelper;

namespace MonitoringLibrary.XAccess
{
    public class RealTimeLoggingModel :IModel
    {
        /// <summary>
        /// Set only through AddController; nothing else in this class assigns or reads it.
        /// </summary>
        private IController mController;

        #region 컨텐츠 관련
        /// <summary>
        /// All dictionaries below are created together in the constructor and exposed through
        /// matching properties. Nothing in this class adds, removes or links their entries.
        /// </summary>
        private Dictionary<string, CommonHeader> mDicCommonHeader;
        private Dictionary<string, RealTimeLogging_Data> mDicLoggings;

        private Dictionary<string, string> mDicContentPath;
        private Dictionary<string, bool> mDicIsContentEdit;

        private Dictionary<string, RealTimeLogging_DataEx> mDicLoggingExs;


        // 인터페이스에서 콘텐츠 입출력용 딕셔너리 2016.11.22
        private Dictionary<string, Image> mDicImages;       // Content에 이미지가 있을 경우, 나중에 콘덴츠 업데이트 할 때에도 사용
        #endregion 컨텐츠 관련

        #region 인터페이스 관련

        public RealTimeLoggingInformation RtLoggingInformation
        {
            get
            {
                return m_rtLoggingInformation;
            }
            set
            {
                m_rtLoggingInformation = value;
            }
        }
        

        /// <summary>
        /// 생성자
        /// </summary>
        public RealTimeLoggingModel()
        {
            // The GUID string replaces the empty-string initializer on mGUIDKey, because field
            // initializers run before the constructor body, so a new model never starts with an
            // empty SelectedKey.
            mGUIDKey = Guid.NewGuid().ToString();

            mDicCommonHeader = new Dictionary<string, CommonHeader>();
            mDicLoggings = new Dictionary<string, RealTimeLogging_Data>();

            mDicContentPath = new Dictionary<string, string>();
            mDicIsContentEdit = new Dictionary<string, bool>();

            mDicLoggingExs = new Dictionary<string, RealTimeLogging_DataEx>();

            mDicImages = new Dictionary<string, Image>();
            
        }
        #endregion 인터페이스 관련

        #region 인터페이스 구현
        public void AddController(IController controller)
        {
            mController = controller;
        }
        #endregion 인터페이스 구현



        #region 컨텐츠 관련 프로퍼티
        #region 컨텐츠 프로퍼티

        public Dictionary<string, CommonHeader> DicCommonHeader
        {
            get
            {
                return mDicCommonHeader;
            }
            set
            {
                mDicCommonHeader = value;
            }
        }

        public Dictionary<string, RealTimeLogging_Data> DicLoggings
        {
            get
            {
                return mDicLoggings;
            }
            set
            {
                mDicLoggings = value;
            }
        }


        public Dictionary<string, string> DicContentPath
        {
            get
            {
                return mDicContentPath;
            }
            set
            {
                mDicContentPath = value;
            }
        }


        public Dictionary<string, bool> DicIsContentEdit
        {
            get
            {
                return mDicIsContentEdit;
            }
            set
            {
                mDicIsContentEdit = value;
            }
        }

        public Dictionary<string, RealTimeLogging_DataEx> DicLoggingExs
        {
            get
            {
                return mDicLoggingExs;
            }
            set
            {
                mDicLoggingExs = value;
            }
        }

        /// <summary>
        /// 인터페이스에서 콘텐츠 입출력용 딕셔너리 2016.11.22
        /// Content에 이미지가 있을 경우, 나중에 콘덴츠 업데이트 할 때에도 사용
        /// </summary>
        public Dictionary<string, Image> DicImages
        {
            get
            {
                return mDicImages;
            }
            set
            {
                mDicImages = value;
            }
        }

        #endregion 컨텐츠 프로퍼티
        #endregion 컨텐츠 관련 프로퍼티

        #region UI 관련 프로퍼티
        /// <summary>
        /// Reads and writes the same mGUIDKey that the constructor filled; assigning it replaces
        /// the generated GUID.
        /// </summary>
        public string SelectedKey
        {
            get
            {
                return mGUIDKey;
            }
            set
            {
                mGUIDKey = value;
            }
        }

        #endregion UI 관련 프로퍼티

        #region 변수

        private string mGUIDKey = "";

        /// <summary>
        /// Created along with the model, so RtLoggingInformation is never null unless a caller
        /// assigns null.
        /// </summary>
        RealTimeLoggingInformation m_rtLoggingInformation = new RealTimeLoggingInformation();

        int m_CurrentColorIndex = 0;
        /// <summary>
        /// Palette cycled by GetGraphColor; its order decides which entry each successive graph
        /// receives.
        /// </summary>
        List<string> m_DefaultGraphColorList = new List<string> { "4e9a06", "c88d00", "cc0000", "204a87", "ff0000", "ffa500", "ffff00", "008000", "0000ff", "4b0082", "ee82ee" };

        #endregion 변수

        #region 색션 색상
        /// <summary>
        /// Each read has a side effect: it returns the entry at the current index and then advances
        /// the index, wrapping with the modulo. With eleven entries, reads 1 through 11 return the
        /// list in order and the twelfth read returns the first entry again. Evaluating this
        /// property in a debugger watch also advances the cycle.
        /// </summary>
        public string GetGraphColor
        {
            get
            {
                return m_DefaultGraphColorList[(m_CurrentColorIndex++) % m_DefaultGraphColorList.Count];        
            }
        }

        #endregion 색션 색상

        #region RT로깅결과 Load 시 프로그레스바 2016.10.04
        private bool m_IsUpdateRealTimeLogging_DataEx;
        public bool IsUpdateRealTimeLogging_DataEx
        {
            get
            {
                return m_IsUpdateRealTimeLogging_DataEx;
            }
            set
            {
                m_IsUpdateRealTimeLogging_DataEx = value;
            }
        }
        #endregion RT로깅결과 Load 시 프로그레스바 2016.10.04
    }
}
