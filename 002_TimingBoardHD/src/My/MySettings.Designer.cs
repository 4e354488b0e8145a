using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Configuration;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Threading;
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

		private static object addedHandlerLockObject = RuntimeHelpers.GetObjectValue(new object());

		public static MySettings Default
		{
			get
			{
				if (!MySettings.addedHandler)
				{
					object obj = MySettings.addedHandlerLockObject;
					ObjectFlowControl.CheckForSyncLockOnValueType(obj);
					bool flag = false;
					try
					{
						Monitor.Enter(obj, ref flag);
						if (!MySettings.addedHandler)
						{
							MyProject.Application.Shutdown += MySettings.AutoSaveSettings;
							MySettings.addedHandler = true;
						}
					}
					finally
					{
						if (flag)
						{
							Monitor.Exit(obj);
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
				return Conversions.ToInteger(this["FormWidth"]);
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
				return Conversions.ToInteger(this["FormHight"]);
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
				return Conversions.ToInteger(this["FormPosX"]);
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
				return Conversions.ToInteger(this["FormPosY"]);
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
				return Conversions.ToBoolean(this["MaxScreen"]);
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
