namespace PLogger.Properties {
    /// <summary>
    ///   厳密に型指定されたリソース クラスです。文字列を検索したりするなど、リソースを検索するためのメソッドを提供します。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバを追加または削除するには、.ResX ファイルを編集して、/str オプションを指定して ResGen を
    // 実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("PLogger.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   現在のスレッドの CurrentUICulture プロパティをすべての
        ///   リソース参照に対して上書きします。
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
        ///   System.Drawing.Icon 型のローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Icon LoggerApp {
            get {
                object obj = ResourceManager.GetObject("LoggerApp", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Icon 型のローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Icon LR8400 {
            get {
                object obj = ResourceManager.GetObject("LR8400", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Icon 型のローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Icon LR8416 {
            get {
                object obj = ResourceManager.GetObject("LR8416", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        /// <summary>
        ///   System.Drawing.Icon 型のローカライズされたリソースを検索します。
        /// </summary>
        internal static System.Drawing.Icon LR8450 {
            get {
                object obj = ResourceManager.GetObject("LR8450", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        /// <summary>
        ///   BRILAVEL Logger Utility が見つかりません。 BRILAVEL Logger Utility Install.msi でインストールしてください。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Message_Viewer_Not_Found {
            get {
                return ResourceManager.GetString("Message_Viewer_Not_Found", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Logger に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_DataType {
            get {
                return ResourceManager.GetString("Txt_Plugin_DataType", resourceCulture);
            }
        }
        
        /// <summary>
        ///   データロガー に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Instrument {
            get {
                return ResourceManager.GetString("Txt_Plugin_Instrument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   データロガー に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Txt_Plugin_Name {
            get {
                return ResourceManager.GetString("Txt_Plugin_Name", resourceCulture);
            }
        }
    }
}
