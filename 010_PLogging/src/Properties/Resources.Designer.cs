namespace PLogging.Properties {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder というクラスを Resgen または Visual Studio のようなツールを使用して 
    // 自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に resgen を実行し直すか、または
    // VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if ((resourceMan == null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("PLogging.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   このリソース クラスを使用して、すべての Resource Lookup および Resource Lookup をオーバーライド
        ///   します。現在のスレッドの CurrentUICulture プロパティ
        ///   すべてのリソース参照。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   {0} のアイコン に展開されるローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Icon home_function_logging {
            get {
                object obj = ResourceManager.GetObject("home_function_logging", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        /// <summary>
        ///   データ ファイルの作成に失敗しました。を探します。
        /// </summary>
        internal static string Msg_Error_DataFileNotCreated {
            get {
                return ResourceManager.GetString("Msg_Error_DataFileNotCreated", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Data file does not exist を探します。
        /// </summary>
        internal static string Msg_Error_DataNotFound {
            get {
                return ResourceManager.GetString("Msg_Error_DataNotFound", resourceCulture);
            }
        }
        
        /// <summary>
        ///   {0} は存在しません。を探します。
        /// </summary>
        internal static string Msg_Error_FileNotFound {
            get {
                return ResourceManager.GetString("Msg_Error_FileNotFound", resourceCulture);
            }
        }
        
        /// <summary>
        ///   一般エラーです。を探します。
        /// </summary>
        internal static string Msg_Error_General {
            get {
                return ResourceManager.GetString("Msg_Error_General", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Import_InvalidHeaderFormat (:ConvertLogger:Asc2CSVConverter:ReadData:Read header line:) を探します。
        /// </summary>
        internal static string Msg_Error_Import_InvalidHeaderFormat {
            get {
                return ResourceManager.GetString("Msg_Error_Import_InvalidHeaderFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   The logging file is invalid または The file of waveform data in logging file is invalid を探します。
        /// </summary>
        internal static string Msg_Error_InvalidDataFormat {
            get {
                return ResourceManager.GetString("Msg_Error_InvalidDataFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Analysis を探します。
        /// </summary>
        internal static string Msg_Progress_Analysis {
            get {
                return ResourceManager.GetString("Msg_Progress_Analysis", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Creating File を探します。
        /// </summary>
        internal static string Msg_Progress_CreatingFile {
            get {
                return ResourceManager.GetString("Msg_Progress_CreatingFile", resourceCulture);
            }
        }
        
        /// <summary>
        ///   データ型 を探します。
        /// </summary>
        internal static string Txt_Plugin_DataType {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType", resourceCulture);
            }
        }
        
        /// <summary>
        ///   &lt;Expand Help Page&gt; を探します。
        /// </summary>
        internal static string Txt_Plugin_HelpFileDispName {
            get {
                return ResourceManager.GetString("Txt_Plugin_HelpFileDispName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ロガー を探します。
        /// </summary>
        internal static string Txt_Plugin_Name {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name", resourceCulture);
            }
        }
    }
}
