using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Configuration;
using System.Diagnostics;
using global::Microsoft.VisualBasic;
using global::Microsoft.VisualBasic.CompilerServices;

namespace TimingBoardHD.My
{
	[EditorBrowsable(EditorBrowsableState.Advanced), GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")]
	internal sealed class MySettings : ApplicationSettingsBase
	{
		[DebuggerNonUserCode, EditorBrowsable(EditorBrowsableState.Advanced)]
		private static void AutoSaveSettings(object sender, EventArgs e)
		{
			if (MyProject.Application.SaveMySettingsOnExit)
			{
				MySettingsProperty.Settings.Save();
			}
		}

		private static bool addedHandler;

		private static MySettings defaultInstance = (MySettings)SettingsBase.Synchronized(new MySettings());

		private static object addedHandlerLockObject = new object();

		public static MySettings Default
		{
			get
			{
				if (!MySettings.addedHandler)
				{
					lock (MySettings.addedHandlerLockObject)
					{
						if (!MySettings.addedHandler)
						{
							MyProject.Application.Shutdown += MySettings.AutoSaveSettings;
							MySettings.addedHandler = true;
						}
					}
				}
				return MySettings.defaultInstance;
			}
		}

		[UserScopedSetting, DebuggerNonUserCode, DefaultSettingValue("800")]
		public int FormWidth
		{
			get
			{
				return (int)this["FormWidth"];
			}
			set
			{
				this["FormWidth"] = value;
			}
		}

		[DefaultSettingValue("600"), UserScopedSetting, DebuggerNonUserCode]
		public int FormHight
		{
			get
			{
				return (int)this["FormHight"];
			}
			set
			{
				this["FormHight"] = value;
			}
		}

		[UserScopedSetting, DefaultSettingValue("0"), DebuggerNonUserCode]
		public int FormPosX
		{
			get
			{
				return (int)this["FormPosX"];
			}
			set
			{
				this["FormPosX"] = value;
			}
		}

		[DefaultSettingValue("0"), DebuggerNonUserCode, UserScopedSetting]
		public int FormPosY
		{
			get
			{
				return (int)this["FormPosY"];
			}
			set
			{
				this["FormPosY"] = value;
			}
		}

		[UserScopedSetting, DefaultSettingValue("False"), DebuggerNonUserCode]
		public bool MaxScreen
		{
			get
			{
				return (bool)this["MaxScreen"];
			}
			set
			{
				this["MaxScreen"] = value;
			}
		}

		public MySettings()
		{
		}
	}
}

namespace TimingBoardHD.My
{
	[HideModuleName, DebuggerNonUserCode, StandardModule]
	internal sealed class MySettingsProperty
	{
		[HelpKeyword("My.Settings")]
		internal static MySettings Settings
		{
			get
			{
				return MySettings.Default;
			}
		}
	}
}
