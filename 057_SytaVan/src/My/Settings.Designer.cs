namespace SytaVan.My
{
    using global::System;
    using global::System.CodeDom.Compiler;
    using global::System.ComponentModel;
    using global::System.Configuration;
    using global::System.Diagnostics;
    using global::Microsoft.VisualBasic;
    using global::Microsoft.VisualBasic.CompilerServices;


    [GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
    [EditorBrowsable(EditorBrowsableState.Advanced)]
    internal sealed class
        MySettings : ApplicationSettingsBase
    {
        private static MySettings defaultInstance = (MySettings)SettingsBase.Synchronized(new MySettings());
        [DebuggerNonUserCode]
        public MySettings()
            : base()
        {
        }
        public static MySettings Default
        {
            get
            {
                return defaultInstance;
            }
        }
    }

    [HideModuleName, StandardModule]
    [DebuggerNonUserCode]
    internal sealed class MySettingsProperty
    {
        [global::System.ComponentModel.Design.HelpKeyword("My.Settings")]
        internal static MySettings Settings
        {
            get
            {
                return MySettings.Default;
            }
        }
    }
}
