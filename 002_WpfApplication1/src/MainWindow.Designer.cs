namespace WpfApplication1 {
    
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class MainWindow : System.Windows.Window, System.Windows.Markup.IComponentConnector {
        
        [global::System.Runtime.CompilerServices.AccessedThroughProperty("Button1")]
        private System.Windows.Controls.Button _Button1;
        
        [global::System.Runtime.CompilerServices.AccessedThroughProperty("Button2")]
        private System.Windows.Controls.Button _Button2;
        
        [global::System.Runtime.CompilerServices.AccessedThroughProperty("TextBlock1")]
        private System.Windows.Controls.TextBlock _TextBlock1;
        
        [global::System.Runtime.CompilerServices.AccessedThroughProperty("Button3")]
        private System.Windows.Controls.Button _Button3;
        
        [global::System.Runtime.CompilerServices.AccessedThroughProperty("Button4")]
        private System.Windows.Controls.Button _Button4;
        
        private bool _contentLoaded;

        #pragma warning disable 1591
        
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal virtual System.Windows.Controls.Button Button1 {
            get {
                return this._Button1;
            }
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.Windows.RoutedEventHandler clickHandler = new System.Windows.RoutedEventHandler(Button1_Click);
                if ((this._Button1 != null)) {
                    this._Button1.Click -= clickHandler;
                }
                this._Button1 = value;
                if ((this._Button1 != null)) {
                    this._Button1.Click += clickHandler;
                }
            }
        }
        
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal virtual System.Windows.Controls.Button Button2 {
            get {
                return this._Button2;
            }
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.Windows.RoutedEventHandler clickHandler = new System.Windows.RoutedEventHandler(Button2_Click);
                if ((this._Button2 != null)) {
                    this._Button2.Click -= clickHandler;
                }
                this._Button2 = value;
                if ((this._Button2 != null)) {
                    this._Button2.Click += clickHandler;
                }
            }
        }
        
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal virtual System.Windows.Controls.TextBlock TextBlock1 {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
            get {
                return this._TextBlock1;
            }
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                this._TextBlock1 = value;
            }
        }
        
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal virtual System.Windows.Controls.Button Button3 {
            get {
                return this._Button3;
            }
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.Windows.RoutedEventHandler clickHandler = new System.Windows.RoutedEventHandler(Button3_Click);
                if ((this._Button3 != null)) {
                    this._Button3.Click -= clickHandler;
                }
                this._Button3 = value;
                if ((this._Button3 != null)) {
                    this._Button3.Click += clickHandler;
                }
            }
        }
        
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        internal virtual System.Windows.Controls.Button Button4 {
            get {
                return this._Button4;
            }
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                System.Windows.RoutedEventHandler clickHandler = new System.Windows.RoutedEventHandler(Button4_Click);
                if ((this._Button4 != null)) {
                    this._Button4.Click -= clickHandler;
                }
                this._Button4 = value;
                if ((this._Button4 != null)) {
                    this._Button4.Click += clickHandler;
                }
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            
            #line 4 "..\..\MainWindow.xaml"
            System.Uri resourceLocater = new System.Uri("/WpfApplication1;component/mainwindow.xaml", System.UriKind.Relative);
            
            #line 1 "..\..\MainWindow.xaml"
            System.Windows.Application.LoadComponent(this, resourceLocater);
            
            #line default
            #line hidden
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public void Connect(int connectionId, object target) {
            if ((connectionId == 1)) {
                this.Button1 = ((System.Windows.Controls.Button)(target));
                return;
            }
            if ((connectionId == 2)) {
                this.Button2 = ((System.Windows.Controls.Button)(target));
                return;
            }
            if ((connectionId == 3)) {
                this.TextBlock1 = ((System.Windows.Controls.TextBlock)(target));
                return;
            }
            if ((connectionId == 4)) {
                this.Button3 = ((System.Windows.Controls.Button)(target));
                return;
            }
            if ((connectionId == 5)) {
                this.Button4 = ((System.Windows.Controls.Button)(target));
                return;
            }
            this._contentLoaded = true;
        }
    }
}
