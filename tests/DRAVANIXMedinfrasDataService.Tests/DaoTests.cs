/*
 * Runs each DAO through insert, read, update and delete on keys made unique per run, reading some
 * columns back with raw SQL through the same context factory the DAOs use. It also checks that the
 * C# SetVarDao and the VB SetVar see the same rows, and that DAOs sharing one context commit or
 * roll back together.
 */
using System;
using System.Configuration;
using System.Data;
using DRAVANIX.Data.Core.Dal;
using Xunit;

namespace DRAVANIX.Medinfras.Data.Service.Tests
{
    /// <summary>The six DAOs against the SQL Server stand-in, as a caller uses them (config loaded first).</summary>
    public class DaoTests
    {
        /// <summary>
        /// Reads the HisConfiguration section before any DAO or DbFactory call, as a caller would
        /// at start-up; xUnit builds a new instance for each test, so this runs before every test.
        /// </summary>
        public DaoTests() { ConfigurationManager.GetSection("HisConfiguration"); }

        /// <summary>
        /// The prefix plus the first ten hex digits of a new GUID, e.g. "A" followed by 10
        /// characters, so each run works on rows no earlier run left behind.
        /// </summary>
        private static string Key(string prefix) { return prefix + Guid.NewGuid().ToString("N").Substring(0, 10); }

        /// <summary>Runs parameterised SQL through the framework's own context; the first row or null.</summary>
        private static DataRow Row(string sql, string name, object value)
        {
            // A fresh context from the same factory the DAOs use; the parameter name is passed
            // with its '@', as it appears in the SQL text.
            IDbContext ctx = DbFactory.Configure();
            ctx.CommandText = sql;
            ctx.Add(name, value);
            return DaoBase.GetDataRow(ctx);
        }

        [Fact]
        public void AppDao_InsertGetUpdateDelete()
        {
            string id = Key("A");
            var dao = new AppDao();
            // Insert and Delete each report one affected row; the value Update returns is not
            // checked.
            Assert.Equal(1, dao.Insert(new App { AppId = id, AppName = "Rawat Jalan" }));
            Assert.Equal("Rawat Jalan", dao.Get(id).AppName);
            dao.Update(new App { AppId = id, AppName = "Rawat Inap" });
            Assert.Equal("Rawat Inap", dao.Get(id).AppName);
            Assert.Equal(1, dao.Delete(id));
            Assert.Null(dao.Get(id));
        }

        [Fact]
        public void PasienDao_UnsetNullableDateGoesAsNull()
        {
            string norm = Key("P");
            var dao = new PasienDao();
            dao.Insert(new Pasien { NoRM = norm, Nama = "Siti", KdSeks = "P", Kota = "Bandung", Aktif = true });
            // TglLahir was never set, and the insert stores NULL for it, not a default date.
            Assert.Equal(DBNull.Value, Row("SELECT tgllahir FROM pasien WHERE norm = @n", "@n", norm)[0]);
            Pasien p = dao.Get(norm);
            // Read back, the NULL birth date becomes DateTime.MinValue while the unset Jalan stays
            // null.
            Assert.Equal(("Siti", true, DateTime.MinValue, null), (p.Nama, p.Aktif, p.TglLahir, p.Jalan));
            p.TglLahir = new DateTime(1990, 5, 17);
            p.Aktif = false;
            dao.Update(p);
            p = dao.Get(norm);
            Assert.Equal((new DateTime(1990, 5, 17), false, "Bandung"), (p.TglLahir, p.Aktif, p.Kota));
            dao.Delete(norm);
            Assert.Null(dao.Get(norm));
        }

        [Fact]
        public void PatientDocsDao_IdentityKeyAndFileUrl()
        {
            string doc = Key("D");
            var dao = new PatientDocsDao();
            // The ID given here is not stored: the table assigns its own, so the real ID has to be
            // found by the unique nodokumen.
            dao.Insert(new PatientDocs { ID = 999999, appID = "RJ", noreg = "R1", nodokumen = doc, filename = "scan.pdf" });
            DataRow r = Row("SELECT ID, uploaddate FROM PatientDocs WHERE nodokumen = @d", "@d", doc);
            int id = Convert.ToInt32(r["ID"]);
            Assert.NotEqual(999999, id);
            Assert.Equal(DBNull.Value, r["uploaddate"]);
            PatientDocs d = dao.Get(id);
            // fileurl is never set by the test, yet it comes back as a directory prefix followed
            // by the filename.
            Assert.Equal(("scan.pdf", "/srv/docs/scan.pdf"), (d.filename, d.fileurl));
            d.description = "Hasil rontgen";
            d.uploaddate = new DateTime(2024, 3, 10, 9, 30, 0);
            dao.Update(d);
            d = dao.Get(id);
            // The uploaddate that was NULL after insert takes the new value through Update.
            Assert.Equal(("Hasil rontgen", new DateTime(2024, 3, 10, 9, 30, 0)), (d.description, d.uploaddate));
            dao.Delete(id);
            Assert.Null(dao.Get(id));
        }

        private static Report NewReport(string id)
        {
            return new Report { ReportID = id, ReportCaption = "Sensus", AppID = "RI", IsActive = true, MarginTop = 10, PublishDate = new DateTime(2024, 1, 2) };
        }

        [Fact]
        public void ReportDao_InsertGetUpdateDelete()
        {
            string id = Key("R");
            var dao = new ReportDao();
            dao.Insert(NewReport(id));
            Report r = dao.Get(id);
            // IsHeader and Description were not set: they come back false and null.
            Assert.Equal((id, "Sensus", 10, true, false, null), (r.ReportID, r.ReportCaption, r.MarginTop, r.IsActive, r.IsHeader, r.Description));
            r.Description = "Sensus harian";
            r.MarginTop = 12;
            dao.Update(r);
            r = dao.Get(id);
            // PublishDate, set only at insert, comes through the update unchanged.
            Assert.Equal(("Sensus harian", 12, new DateTime(2024, 1, 2)), (r.Description, r.MarginTop, r.PublishDate));
            dao.Delete(id);
            Assert.Null(dao.Get(id));
        }

        [Fact]
        public void ReportParameterLabelDao_NewIdFoundBack()
        {
            // The name starts with "@" like a parameter name; the ID is assigned by the table and
            // looked up by this unique name.
            string name = Key("@");
            var dao = new ReportParameterLabelDao();
            dao.Insert(new ReportParameterLabel { ParameterName = name, ParameterLabel = "Tanggal", IsDate = true });
            int id = Convert.ToInt32(Row("SELECT ID FROM ReportParameterLabel WHERE ParameterName = @n", "@n", name)[0]);
            ReportParameterLabel l = dao.Get(id);
            Assert.Equal((name, "Tanggal", true), (l.ParameterName, l.ParameterLabel, l.IsDate));
            l.ParameterLabel = "Dari tanggal";
            dao.Update(l);
            Assert.Equal("Dari tanggal", dao.Get(id).ParameterLabel);
            dao.Delete(id);
            Assert.Null(dao.Get(id));
        }

        /// <summary>Also the two parts on one database: the VB SetVar reads what the C# SetVarDao writes.</summary>
        [Fact]
        public void SetVarDao_TwoPartKey_ReadBackByVbSetVar()
        {
            string kode = Key("k");
            var dao = new SetVarDao();
            // The two rows share Kode and differ only in App, so the key is the pair; the second
            // leaves Nama, NoUrut and visible unset.
            dao.Insert(new SettingParameter { App = "RJ", Kode = kode, Nama = "PPN", Nilai = "11", NoUrut = 2.5m, visible = true });
            dao.Insert(new SettingParameter { App = "RI", Kode = kode, Nilai = "10" });
            // The VB GetValue takes the code first and the app second, and gives the RJ row's
            // value, not the RI one.
            Assert.Equal("11", new DRAVANIX.Common.SetVar().GetValue(kode, "RJ"));
            SettingParameter s = dao.Get("RJ", kode);
            Assert.Equal(("PPN", "11", 2.5m, true), (s.Nama, s.Nilai, s.NoUrut, s.visible));
            s.Nilai = "12";
            dao.Update(s);
            // Updating the RJ row leaves the RI row with the same Kode unchanged.
            Assert.Equal(("12", "10"), (dao.Get("RJ", kode).Nilai, dao.Get("RI", kode).Nilai));
            Assert.Equal("12", new DRAVANIX.Common.SetVar().GetValue(kode, "RJ"));
            dao.Delete("RJ", kode);
            dao.Delete("RI", kode);
            Assert.Null(dao.Get("RJ", kode));
            // With no row left, GetValue gives an empty string rather than null.
            Assert.Equal("", new DRAVANIX.Common.SetVar().GetValue(kode, "RJ"));
        }

        [Fact]
        public void TransactionOverTwoDaos_CommitsBothOrNeither()
        {
            string id = Key("T");
            // Both DAOs built on this one context share its transaction; the checks use DAOs made
            // without it.
            IDbContext ctx = DbFactory.Configure();
            ctx.BeginTransaction();
            new AppDao(ctx).Insert(new App { AppId = id });
            new ReportDao(ctx).Insert(NewReport(id));
            ctx.RollBackTransaction();
            Assert.Null(new AppDao().Get(id));
            Assert.Null(new ReportDao().Get(id));

            // The same context begins a second transaction after the rollback; this time both rows
            // must appear.
            ctx.BeginTransaction();
            new AppDao(ctx).Insert(new App { AppId = id });
            new ReportDao(ctx).Insert(NewReport(id));
            ctx.CommitTransaction();
            Assert.NotNull(new AppDao().Get(id));
            Assert.NotNull(new ReportDao().Get(id));

            // The deletes also go through the shared context, leaving no rows behind for a later
            // run.
            ctx.BeginTransaction();
            new AppDao(ctx).Delete(id);
            new ReportDao(ctx).Delete(id);
            ctx.CommitTransaction();
            Assert.Null(new AppDao().Get(id));
            Assert.Null(new ReportDao().Get(id));
        }
    }
}
