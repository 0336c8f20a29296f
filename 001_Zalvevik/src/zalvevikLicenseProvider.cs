/*
 * Decides which license a requested type gets. GetLicense first reuses a key saved in the license
 * context at run time; otherwise it reads a key from a per-assembly registry key under
 * HKLM\SOFTWARE, picking the value whose name fits the assembly version, checks it with IsKeyValid
 * and saves it back to the context. IsKeyValid accepts the demo key outright, otherwise needs Mid
 * to decrypt the key into a GUID, and at design time also needs that GUID under HKCR\Interface.
 * Any failure ends in a demo license.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Security.Cryptography;
using System.Text.RegularExpressions;
using Microsoft.Win32;

namespace Zalvevik
{
	public class zalvevikLicenseProvider : LicenseProvider
	{
		private class ZalvevikLicense : License
		{
			private zalvevikLicenseProvider owner;
			private string key;
			private bool runtime;

			public ZalvevikLicense(zalvevikLicenseProvider owner, string key, bool runtime)
			{
				this.owner = owner;
				this.key = key;
				this.runtime = runtime;
			}

			public override string LicenseKey
			{
				get { return key; }
			}

			public bool Runtime
			{
				get { return runtime; }
			}

			public override void Dispose()
			{
				owner = null;
			}
		}

		/// <summary>
		/// The demo key is the type's full name plus ",demo"; any other key must decrypt, and at
		/// run time decrypting alone is enough.
		/// </summary>
		protected virtual bool IsKeyValid(string key, Type type, bool runtime)
		{
			if (key == null)
				return false;

			if (key.Equals(type.FullName + ",demo"))
				return true;

			string	strKey;
			strKey = Mid(type, key);
			if (strKey == null)
				return false;

			if (runtime)
				return true;

			RegistryKey	regInt;
			regInt = Registry.ClassesRoot.OpenSubKey("Interface");

			string[]	aSubKeys;
			aSubKeys = regInt.GetSubKeyNames();
			
			foreach(string strSub in aSubKeys)
				if (strSub.Equals(strKey))
					return true;

			return false;
		}
	
		/// <summary>
		/// Decrypts the text after the first comma, split on '.', '-' and ':' into decimal byte
		/// values, in 8-byte RC2 blocks using a key taken from a fixed GUID's bytes; the decrypted
		/// bytes must total 16 to form a Guid, and any parse, decrypt or length error returns null.
		/// </summary>
		protected virtual string Mid(Type type, string registrykey)
		{
			try
			{
				string strPart4 = "0000";
				string strPart1 = "00000000";
				string strPart5 = "000000000000";
				string strPart2 = "0000";
				string strPart3 = "0000";
				Guid guid = new Guid(strPart1 + "-" + strPart2 + "-" + strPart3 + "-" + strPart4 + "-" + strPart5);
				byte[] data = guid.ToByteArray();
				RC2CryptoServiceProvider rc2CSP = new RC2CryptoServiceProvider();
				int iRC2KeyLength = 0;
				// Picks the largest legal RC2 key size that fits in the 16 GUID bytes, measured in
				// bytes.
				foreach (KeySizes ks in rc2CSP.LegalKeySizes)
					for (int len = ks.MinSize; len <= ks.MaxSize; len += ks.SkipSize)
						if ((len / 8 <= data.Length) && (len / 8 > iRC2KeyLength))
							iRC2KeyLength = len / 8;
				byte[] rc2Key = new byte[iRC2KeyLength];
				for (int i = 0; i < iRC2KeyLength; i++)
					rc2Key[i] = data[i];
				ICryptoTransform decryptor = rc2CSP.CreateDecryptor(rc2Key, rc2Key);
				string strChecksum = registrykey.Substring(registrykey.IndexOf(",") + 1);
				string [] items = strChecksum.Split(new Char [] {'.', '-', ':'});
				byte [] guidData = new Byte[items.Length];

				for (int iItem=0, iItems=items.Length; iItem<iItems; iItem++)
					guidData[iItem] = Byte.Parse(items[iItem]);

				int iStart = 0;
				ArrayList alBlocks = new ArrayList();

				do
				{
					alBlocks.AddRange(decryptor.TransformFinalBlock(guidData, iStart, 8));
					iStart += 8;
				} while (iStart < guidData.Length);

				Guid tG = new Guid((Byte[])alBlocks.ToArray(typeof(Byte)));
				return "{" + tG.ToString() + "}";
			}
			catch (Exception)
			{
				return null;
			}
		}

		public override License GetLicense (LicenseContext context, Type type, object instance, bool allowExceptions)
		{
			string	key = null;
			ZalvevikLicense	lic = null;
			if (context != null)
			{
				if (context.UsageMode == LicenseUsageMode.Runtime)
				{
					key = context.GetSavedLicenseKey(type, null);
					if (key != null && IsKeyValid(key, type, true))
						lic = new ZalvevikLicense(this, key, true);
				}

				if (lic == null)
				{
					string sAssName = type.Assembly.GetName().Name;
					string[] aST = type.Assembly.FullName.Split(new Char [] {','});
					string sV = aST[1].Remove(0, 9);

					if (sAssName != null && sV != null)
					{
						RegistryKey regDT;
						regDT = Registry.LocalMachine.OpenSubKey("SOFTWARE");
						if (regDT != null)
							regDT = regDT.OpenSubKey("Zalvevik Technologies");
						if (regDT != null)
							regDT = regDT.OpenSubKey("Licenses");
						if (regDT != null)
							regDT = regDT.OpenSubKey(sAssName);

						if (regDT != null)
						{
							string[] aSubKeys = regDT.GetValueNames();
							string[] aID = sV.Split(new Char [] {'.'});
							string sLicVersion = "";

							for (int iSub = 0; iSub < aSubKeys.Length; iSub++)
							{
								if (Regex.IsMatch(aSubKeys[iSub],"\\A\\b\\d{1,9}\\.\\d{1,9}\\.\\d{1,9}\\.\\d{1,9}\\b"))
								{
									if (Regex.IsMatch(aSubKeys[iSub], @"\A" + sV))
										{sLicVersion = aSubKeys[iSub]; break;}
									else if (Regex.IsMatch(aSubKeys[iSub], @"\A" + aID[0] + "." +
										aID[1] + "." + aID[2] + "."))
										{sLicVersion = aSubKeys[iSub]; break;}
									else if (Regex.IsMatch(aSubKeys[iSub], @"\A" + aID[0] + "." + aID[1] + "."))
										{sLicVersion = aSubKeys[iSub]; break;}
									else if (Regex.IsMatch(aSubKeys[iSub], @"\A" + aID[0] + "."))
										{sLicVersion = aSubKeys[iSub]; break;}
								}
							}

							aSubKeys = null;
							aID = null;

							// If no name matched, sLicVersion stays empty and the key's default
							// value is read.
							string lk = regDT.GetValue(sLicVersion) as string;
							if (lk != null)
							{
								key = type.FullName + "," + lk;
								if (IsKeyValid(key, type, false))
									lic = new ZalvevikLicense(this, key, context.UsageMode == LicenseUsageMode.Runtime);
							}
						}
					}

					// Saving the key lets a later run-time call find it through
					// GetSavedLicenseKey.
					if (lic != null)
						context.SetSavedLicenseKey(type, lic.LicenseKey);
				}
			}

			if (lic == null)
				lic = new ZalvevikLicense(this, type.FullName + ",demo", context.UsageMode==LicenseUsageMode.Runtime);

			return lic;
		}
	}
}
