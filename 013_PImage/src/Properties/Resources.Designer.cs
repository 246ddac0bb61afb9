namespace PImage.Properties {
    /// <summary>
    ///   リソースのローカライズなどに使用する、厳密に型指定された文字列リソースなどを検索するリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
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
        ///   このクラスで使用されるキャッシュされた ResourceManager のインスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("PImage.Properties.Resources", typeof(Resources).Assembly);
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
        ///   "データ ファイルの作成に失敗しました。" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_DataFileNotCreated {
            get {
                return ResourceManager.GetString("Msg_Error_DataFileNotCreated", resourceCulture);
            }
        }

        /// <summary>
        ///   "データが見つかりません。" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_DataNotFound {
            get {
                return ResourceManager.GetString("Msg_Error_DataNotFound", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "ファイルが見つかりません。" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_FileNotFound {
            get {
                return ResourceManager.GetString("Msg_Error_FileNotFound", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "メモリ不足です。" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_General {
            get {
                return ResourceManager.GetString("Msg_Error_General", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "ファイル フォーマットが違います。" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_Import_InvalidHeaderFormat {
            get {
                return ResourceManager.GetString("Msg_Error_Import_InvalidHeaderFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "データが無効です。" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Error_InvalidDataFormat {
            get {
                return ResourceManager.GetString("Msg_Error_InvalidDataFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "解析中／解析結果を書き込んでいます・・・" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Progress_Analysis {
            get {
                return ResourceManager.GetString("Msg_Progress_Analysis", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "ファイルを作成中..." に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Msg_Progress_CreatingFile {
            get {
                return ResourceManager.GetString("Msg_Progress_CreatingFile", resourceCulture);
            }
        }

        /// <summary>
        ///   "バッテリ" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType_Battery {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType_Battery", resourceCulture);
            }
        }

        /// <summary>
        ///   "未使用" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType_General {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType_General", resourceCulture);
            }
        }
                
        /// <summary>
        ///   "イメージ" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType_Image {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType_Image", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "動作ログ" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType_Logging {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType_Logging", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "状態メモ" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType_Memo {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType_Memo", resourceCulture);
            }
        }

        /// <summary>
        ///   "数値表示" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType_Picture {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType_Picture", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "波形表示" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType_Waveform {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType_Waveform", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "バッテリ解析" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name_Battery {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name_Battery", resourceCulture);
            }
        }

        /// <summary>
        ///   "未使用" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name_General {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name_General", resourceCulture);
            }
        }
                
        /// <summary>
        ///   "画像エクスポート" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name_Image {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name_Image", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "動作ログ" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name_Logging {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name_Logging", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "状態メモ" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name_Memo {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name_Memo", resourceCulture);
            }
        }

        /// <summary>
        ///   "数値表示" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name_Picture {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name_Picture", resourceCulture);
            }
        }
        
        /// <summary>
        ///   "波形表示" に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name_Waveform {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name_Waveform", resourceCulture);
            }
        }
    }
}
