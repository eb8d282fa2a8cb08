using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace metaIPod.My
{

	[global::Microsoft.VisualBasic.HideModuleName()]
	[global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
	[global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute()]
	internal static class MySettingsProperty
	{

		[global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
		internal static global::metaIPod.My.MySettings Settings
		{
			get
			{
				return global::metaIPod.My.MySettings.Default;
			}
		}
	}
}
namespace metaIPod.My
{

	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0")]
	[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
	internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase
	{
		
		private static MySettings defaultInstance = ((MySettings) (global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));

		private static bool addedHandler = false;

		private static object addedHandlerLockObject = new object();
		
		[global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		private static void AutoSaveSettings(System.Object sender, global::System.EventArgs e)
		{
			if (My.MyProject.Application.SaveMySettingsOnExit)
			{
				MySettingsProperty.Settings.Save();
			}
		}
		public static MySettings Default
		{
			get
			{
					if (!addedHandler)
					{
						object obj = addedHandlerLockObject;
						ObjectFlowControl.CheckForSyncLockOnValueType(obj);
						global::System.Threading.Monitor.Enter(obj);
						try
						{
							if (!addedHandler)
							{
								My.MyProject.Application.Shutdown += new Microsoft.VisualBasic.ApplicationServices.ShutdownEventHandler(MySettings.AutoSaveSettings);
								addedHandler = true;
							}
						}
						finally
						{
							global::System.Threading.Monitor.Exit(obj);
						}
						
					}
				return defaultInstance;
			}
		}
		
		[global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
		[global::System.Configuration.UserScopedSettingAttribute()]
		[global::System.Configuration.DefaultSettingValueAttribute("False")]
		public bool enableDiskModeHijacking
		{
			get
			{
				return Conversions.ToBoolean(this["enableDiskModeHijacking"]);
			}
			set
			{
				this["enableDiskModeHijacking"] = value;
			}
		}
	}
}
