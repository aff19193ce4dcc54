/*
 * Static helpers that read or write one registry value under a named subkey of a given key. Each
 * returns 0 on success, or 1 when the subkey cannot be opened or created. The read methods report
 * the value through an out parameter, which is left at 0, null or an empty string when the subkey
 * is absent. The int and string writers create the subkey if needed, while WriteBinary only opens
 * an existing subkey for writing.
 */
using System.Windows.Forms;

namespace DataSeries
{
	internal class RegistryHelper
	{
		internal static int TryReadInt(Microsoft.Win32.RegistryKey key,string subKeyName,string valueName,out int value)
		{
			int result=0;
			value=0;
			Microsoft.Win32.RegistryKey subKey=key.OpenSubKey(subKeyName);
			if( subKey != null )
				value=(int)subKey.GetValue(valueName);
			else
				result=1;
			return result;
		}

		internal static int TryReadBinary(Microsoft.Win32.RegistryKey key,string subKeyName,string valueName,out byte[] data)
		{
			int result=0;
			data=null;
			Microsoft.Win32.RegistryKey subKey=key.OpenSubKey(subKeyName);
			if( subKey != null )
				data=(byte[])subKey.GetValue(valueName);
			else
				result=1;
			return result;
		}

		internal static int TryReadString(Microsoft.Win32.RegistryKey key,string subKeyName,string valueName,out string text)
		{
			int result=0;
			text="";
			Microsoft.Win32.RegistryKey subKey=key.OpenSubKey(subKeyName);
			if( subKey != null )
				text=(string)subKey.GetValue(valueName);
			else
				result=1;	 // subkey not there
			return result;
		}


		internal static int WriteInt(Microsoft.Win32.RegistryKey key,string subKeyName,string valueName,int value)
		{
			int result=0;
			Microsoft.Win32.RegistryKey subKey=key.CreateSubKey(subKeyName);
			if( subKey != null )
				subKey.SetValue(valueName,value);
			else
				result=1;
			return result;
		}

		internal static int WriteBinary(Microsoft.Win32.RegistryKey key,string subKeyName,string valueName,byte[] data)
		{
			int result=0;
			Microsoft.Win32.RegistryKey subKey=key.OpenSubKey(subKeyName,true);
			if( subKey != null )
				subKey.SetValue(valueName,data);
			else
				result=1;
			return result;
		}

		internal static int WriteString(Microsoft.Win32.RegistryKey key,string subKeyName,string valueName,string text)
		{
			int result=0;
			Microsoft.Win32.RegistryKey subKey=key.CreateSubKey(subKeyName);
			if( subKey != null )
				subKey.SetValue(valueName,text);
			else
				result=1;
			return result;
		}
	}
}
