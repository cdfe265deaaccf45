using System.Data;
using CROLEDB.CROLEDB;
using Microsoft.Win32;
using Xunit;

namespace CSharpTests
{
    public class CROLEDBTests
    {
        private const string Clsid = @"CLSID\{00000000-1111-2222-3333-444444444444}";

        // The server's provider list request (003 ProcessRequestOLEDBList): BuildDSNDataTable, then ProviderTable.
        // Mono keeps HKEY_CLASSES_ROOT in /etc/mono/registry; the test registers one provider there.
        [Fact]
        public void ProviderList_ListsARegisteredProviderOnce()
        {
            RegistryKey key = Registry.ClassesRoot.CreateSubKey(Clsid);
            try
            {
                key.CreateSubKey("OLE DB Provider").SetValue("", "Test OLE DB Provider");
                key.CreateSubKey("ProgID").SetValue("", "Test.Provider.1");
                key.CreateSubKey("VersionIndependentProgID").SetValue("", "Test.Provider");

                var helper = new CROLEDBHelper();
                Assert.True(helper.BuildDSNDataTable());
                DataRow[] rows = helper.ProviderTable.Select("OLEDB_PROVIDER = 'Test OLE DB Provider'");

                Assert.Single(rows);
                Assert.Equal("Test.Provider.1", rows[0]["PROGID"]);
                Assert.Equal("Test.Provider", rows[0]["VERSION_INDEPENDENT_PROGID"]);
            }
            finally
            {
                Registry.ClassesRoot.DeleteSubKeyTree(Clsid);
                if (Registry.ClassesRoot.OpenSubKey("CLSID").SubKeyCount == 0)
                    Registry.ClassesRoot.DeleteSubKey("CLSID");
            }
        }

        [Fact]
        public void OleDbCalls_ReportTheirFailureWithoutThrowing()
        {
            const string conn = "Provider=NoSuch.Provider.1;Data Source=nowhere";
            var helper = new CROLEDBHelper(conn, "SELECT * FROM T", 10);
            string err = null;

            Assert.False(helper.BuildTablesDataTable(conn));
            Assert.Equal(-1, helper.ErrorCode);
            Assert.Null(helper.BuildTableSchema(conn, "T"));
            Assert.Null(helper.GetDataTable());
            Assert.False(helper.RunDDL(conn, "CREATE VIEW V AS SELECT 1", ref err));
            Assert.False(string.IsNullOrEmpty(err));
        }
    }
}
