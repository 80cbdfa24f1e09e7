using System;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization;
using System.Text;
using CYRENO.DB.Connector;
using Microsoft.Win32;
using Xunit;

namespace CYRENO.Tests
{
	// On Mono the DBConnector constructor cannot finish: its scan of HKCR\CLSID finds no key, and
	// past that New OleDbConnection() throws (its finalizer then ends the process). The rules below
	// build no connection, so each test takes an instance without running the constructor and goes
	// through the public members 006 uses (Provider, Filename, Password ...) and GetConnectionString,
	// which builds the same string that Connect hands to the connection.
	public class DBConnectorTests
	{
		private static DBConnector NewConnector()
		{
			return (DBConnector)FormatterServices.GetUninitializedObject(typeof(DBConnector));
		}

		// The provider names the constructor starts with (on Windows the registry scan then puts
		// in the newest installed version of each).
		private static DBConnector NewConnectorWithAccessProviders()
		{
			var c = NewConnector();
			SetField(c, "m_OLEDBProvJet", "Microsoft.Jet.OLEDB.4.0");
			SetField(c, "m_OLEDBProvAccess", "Microsoft.ACE.OLEDB.12.0");
			SetField(c, "m_OLEDBProvJetVersIndep", "Microsoft.Jet.OLEDB");
			SetField(c, "m_OLEDBProvAccessVersIndep", "Microsoft.ACE.OLEDB");
			return c;
		}

		private static void SetField(DBConnector c, string name, string value)
		{
			typeof(DBConnector).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).SetValue(c, value);
		}

		private static string WriteAccessFile(string headerTag)
		{
			string path = Path.GetTempFileName();
			byte[] lead = { 0x00, 0x01, 0x00, 0x00 };
			byte[] tag = Encoding.ASCII.GetBytes(headerTag + "\0\0\0\0");
			using (var fs = File.Create(path))
			{
				fs.Write(lead, 0, lead.Length);
				fs.Write(tag, 0, tag.Length);
			}
			return path;
		}

		[Theory]
		[InlineData("4.0", "12.0", -1)]
		[InlineData("16.0", "12.0", 1)]
		[InlineData("12", "12.1", -1)]
		[InlineData("12.0", "12", 0)]
		[InlineData("x", "99", 1)]
		public void CmpVerString_ComparesPartByPartAsNumbers(string str1, string str2, int expected)
		{
			Assert.Equal(expected, NewConnector().CmpVerString(str1, str2));
		}

		// 006 sets Provider = ACE, Filename and Password and then connects.
		[Theory]
		[InlineData("Standard Jet DB", "Microsoft.Jet.OLEDB.4.0")]
		[InlineData("Standard ACE DB", "Microsoft.ACE.OLEDB.12.0")]
		[InlineData("STANDARD ACE DB", "Microsoft.ACE.OLEDB.12.0")]
		[InlineData("Kein Access DB!", "")]
		public void AccessFile_HeaderPicksProvider(string headerTag, string expectedProvider)
		{
			string path = WriteAccessFile(headerTag);
			try
			{
				var c = NewConnectorWithAccessProviders();
				c.Provider = ProviderEnum.ACE;
				c.Filename = path;
				c.Password = "geheim";

				Assert.Equal("Provider = " + expectedProvider + ";Data Source=" + path + ";Jet OLEDB:Database Password=geheim;",
					c.GetConnectionString());
			}
			finally
			{
				File.Delete(path);
			}
		}

		[Theory]
		[InlineData(false, false, null, "", "")]
		[InlineData(true, false, "", null, "Mode=12;")]
		[InlineData(false, true, "admin", "", "Mode=1;User Id=admin;")]
		[InlineData(true, true, "admin", "pw", "Mode=13;User Id=admin;Jet OLEDB:Database Password=pw;")]
		public void AccessFile_ModeUserAndPassword(bool exclusive, bool readOnly, string user, string password, string expectedTail)
		{
			string path = WriteAccessFile("Standard Jet DB");
			try
			{
				var c = NewConnectorWithAccessProviders();
				c.Provider = ProviderEnum.Jet;
				c.Filename = path;
				c.Exclusive = exclusive;
				c.ReadOnly = readOnly;
				c.UserName = user;
				c.Password = password;

				Assert.Equal("Provider = Microsoft.Jet.OLEDB.4.0;Data Source=" + path + ";" + expectedTail, c.GetConnectionString());
			}
			finally
			{
				File.Delete(path);
			}
		}

		[Fact]
		public void AccessFile_MissingFileThrows()
		{
			var c = NewConnectorWithAccessProviders();
			c.Provider = ProviderEnum.ACE;
			c.Filename = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".dat");

			Assert.Throws<FileNotFoundException>(() => c.GetConnectionString());
		}

		// The constructor's scan of HKCR\CLSID: a key with OLEDB_SERVICES but no default value names no
		// provider and the scan goes on; the newest version of each provider is kept. The registry is
		// the test's own folder (MONO_REGISTRY_PATH, which Mono's registry reads at its first use).
		[Fact]
		public void ProviderScan_KeyWithoutNameIsPassedOver()
		{
			string store = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
			string[] providers = { "", "Microsoft.ACE.OLEDB.12.0", "Microsoft.ACE.OLEDB.16.0", "Microsoft.Jet.OLEDB.4.0" };
			Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", store);
			try
			{
				using (RegistryKey clsid = Registry.ClassesRoot.CreateSubKey("CLSID"))
				{
					foreach (string provider in providers)
					{
						RegistryKey key = clsid.CreateSubKey("{" + provider + "}");
						if (provider != "")
							key.SetValue("", provider);
						key.SetValue("OLEDB_SERVICES", -1);
					}
				}
				Assert.True(Directory.Exists(Path.Combine(store, "ClassesRoot")), "the registry is not the test's own");

				var c = NewConnectorWithAccessProviders();
				typeof(DBConnector).GetMethod("GetOLEDBProviders", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(c, null);

				Assert.Equal("Microsoft.ACE.OLEDB.16.0", typeof(DBConnector).GetField("m_OLEDBProvAccess", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(c));
				Assert.Equal("Microsoft.Jet.OLEDB.4.0", typeof(DBConnector).GetField("m_OLEDBProvJet", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(c));
			}
			finally
			{
				using (RegistryKey clsid = Registry.ClassesRoot.OpenSubKey("CLSID", true))
					foreach (string provider in providers)
						clsid.DeleteSubKey("{" + provider + "}", false);
				if (Directory.Exists(store))
					Directory.Delete(store, true);
			}
		}

		[Theory]
		[InlineData(AuthenticationEnum.NTAccount, "Integrated Security=SSPI;")]
		[InlineData(AuthenticationEnum.UserAccount, "User ID=sa;Password=pw;")]
		public void SQLServer_Authentication(AuthenticationEnum authentication, string expectedCredentials)
		{
			var c = NewConnector();
			c.Provider = ProviderEnum.SQLServer;
			c.Servername = "srv";
			c.DatabaseName = "db";
			c.Authentication = authentication;
			c.UserName = "sa";
			c.Password = "pw";

			Assert.Equal("Provider = SQLNCLI;Data Source=srv;Database=db;" + expectedCredentials + "MultipleActiveResultSets=true;",
				c.GetConnectionString());
		}
	}
}
