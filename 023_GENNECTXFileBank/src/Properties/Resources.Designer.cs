namespace GENNECTXFileBank.Properties {
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("GENNECTXFileBank.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースの現在のスレッドの CurrentUICulture
        ///   プロパティをオーバーライドします。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Pqa_External_con のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_External_con {
            get {
                return ResourceManager.GetString("Txt_Pqa_External_con", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_External_manual のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_External_manual {
            get {
                return ResourceManager.GetString("Txt_Pqa_External_manual", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_External_outer のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_External_outer {
            get {
                return ResourceManager.GetString("Txt_Pqa_External_outer", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_External_pre のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_External_pre {
            get {
                return ResourceManager.GetString("Txt_Pqa_External_pre", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_External_start のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_External_start {
            get {
                return ResourceManager.GetString("Txt_Pqa_External_start", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_External_stop のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_External_stop {
            get {
                return ResourceManager.GetString("Txt_Pqa_External_stop", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_External_timer のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_External_timer {
            get {
                return ResourceManager.GetString("Txt_Pqa_External_timer", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_dip のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_dip {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_dip", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_freq のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_freq {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_freq", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_freqwav のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_freqwav {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_freqwav", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_inrush のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_inrush {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_inrush", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_intrpt のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_intrpt {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_intrpt", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_ithdI のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_ithdI {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_ithdI", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_ithdV のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_ithdV {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_ithdV", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_rvc のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_rvc {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_rvc", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_swell のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_swell {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_swell", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Infos_tran のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Infos_tran {
            get {
                return ResourceManager.GetString("Txt_Pqa_Infos_tran", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Stat_cancel のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Stat_cancel {
            get {
                return ResourceManager.GetString("Txt_Pqa_Stat_cancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Stat_start のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Stat_start {
            get {
                return ResourceManager.GetString("Txt_Pqa_Stat_start", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Stat_stop のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Stat_stop {
            get {
                return ResourceManager.GetString("Txt_Pqa_Stat_stop", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Pqa_Stat_worst のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Pqa_Stat_worst {
            get {
                return ResourceManager.GetString("Txt_Pqa_Stat_worst", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Image のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_image {
            get {
                return ResourceManager.GetString("Txt_Title_image", resourceCulture);
            }
        }
        
        /// <summary>
        ///   LoggerBinary のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_LoggerBinary {
            get {
                return ResourceManager.GetString("Txt_Title_LoggerBinary", resourceCulture);
            }
        }
        
        /// <summary>
        ///   LoggerText のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_LoggerText {
            get {
                return ResourceManager.GetString("Txt_Title_LoggerText", resourceCulture);
            }
        }
        
        /// <summary>
        ///   MR6000Other のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_MR6000Other {
            get {
                return ResourceManager.GetString("Txt_Title_MR6000Other", resourceCulture);
            }
        }
        
        /// <summary>
        ///   PowerLoggerFolder のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_PowerLoggerFolder {
            get {
                return ResourceManager.GetString("Txt_Title_PowerLoggerFolder", resourceCulture);
            }
        }
        
        /// <summary>
        ///   PQAFolder のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_PQAFolder {
            get {
                return ResourceManager.GetString("Txt_Title_PQAFolder", resourceCulture);
            }
        }
        
        /// <summary>
        ///   RecorderBinary のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_RecorderBinary {
            get {
                return ResourceManager.GetString("Txt_Title_RecorderBinary", resourceCulture);
            }
        }
        
        /// <summary>
        ///   RecorderEnvelope のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_RecorderEnvelope {
            get {
                return ResourceManager.GetString("Txt_Title_RecorderEnvelope", resourceCulture);
            }
        }
        
        /// <summary>
        ///   RecorderMeasure のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_RecorderMeasure {
            get {
                return ResourceManager.GetString("Txt_Title_RecorderMeasure", resourceCulture);
            }
        }
        
        /// <summary>
        ///   RecorderText のローカライズされた文字列を検索します。
        /// </summary>
        public static string Txt_Title_RecorderText {
            get {
                return ResourceManager.GetString("Txt_Title_RecorderText", resourceCulture);
            }
        }
    }
}
