namespace PGeneral.Properties {
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションを指定して ResGen
    // を実行し直すか、または VS プロジェクトをビルドし直します。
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
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("PGeneral.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースの
        ///   現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        ///  (アイコン) に類似した型 System.Drawing.Icon のローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Icon home_general_function {
            get {
                object obj = ResourceManager.GetObject("home_general_function", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        /// <summary>
        ///   ファイルの生成に失敗しました。
        ///
        ///格納先の状態をご確認ください。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_DataFileNotCreated {
            get {
                return ResourceManager.GetString("Msg_Error_DataFileNotCreated", resourceCulture);
            }
        }
        
        /// <summary>
        ///   データが見つかりません に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_DataNotFound {
            get {
                return ResourceManager.GetString("Msg_Error_DataNotFound", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ファイルが見つかりません に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_FileNotFound {
            get {
                return ResourceManager.GetString("Msg_Error_FileNotFound", resourceCulture);
            }
        }
        
        /// <summary>
        ///   汎用計測器プラグインエラー に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_General {
            get {
                return ResourceManager.GetString("Msg_Error_General", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ヘッダの形式に誤りがあります に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_Import_InvalidHeaderFormat {
            get {
                return ResourceManager.GetString("Msg_Error_Import_InvalidHeaderFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   データの形式に誤りがあります に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_InvalidDataFormat {
            get {
                return ResourceManager.GetString("Msg_Error_InvalidDataFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   解析中 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Progress_Analysis {
            get {
                return ResourceManager.GetString("Msg_Progress_Analysis", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ファイルを生成しています に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Progress_CreatingFile {
            get {
                return ResourceManager.GetString("Msg_Progress_CreatingFile", resourceCulture);
            }
        }
        
        /// <summary>
        ///   汎用 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType", resourceCulture);
            }
        }
        
        /// <summary>
        ///   汎用計測器 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_HelpFileDispName {
            get {
                return ResourceManager.GetString("Txt_Plugin_HelpFileDispName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   汎用計測器 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name", resourceCulture);
            }
        }
    }
}
