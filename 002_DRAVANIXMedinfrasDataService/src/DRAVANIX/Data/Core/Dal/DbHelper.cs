/*
 * Reads a class's Table and Column attributes once and builds every statement from that list: the
 * WHERE clause from the primary-key columns, the column lists from the others. The write methods
 * only set command text and parameters on the context through Prepare, and nothing runs here.
 * GetRecord returns bare text, and its @p_ key parameters are not added here.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;

namespace DRAVANIX.Data.Core.Dal
{
    /// <summary>
    /// Builds parameterised SQL for a class from its Table and Column attributes (parameter @p_ + column
    /// Name) and maps rows to it.
    /// </summary>
    public class DbHelper
    {
        private readonly string _table;
        private readonly List<(PropertyInfo P, ColumnAttribute C)> _columns;

        public DbHelper(Type type)
        {
            _table = ((TableAttribute)Attribute.GetCustomAttribute(type, typeof(TableAttribute)))?.Name;
            // Only properties carrying a ColumnAttribute are mapped; the others are never
            // selected, written or filled.
            _columns = type.GetProperties()
                .Select(p => (P: p, C: (ColumnAttribute)Attribute.GetCustomAttribute(p, typeof(ColumnAttribute))))
                .Where(x => x.C != null).ToList();
        }

        private IEnumerable<(PropertyInfo P, ColumnAttribute C)> Keys
        {
            get { return _columns.Where(x => x.C.IsPrimaryKey); }
        }

        private string Where()
        {
            // Keys are joined with AND, so two keys give 'WHERE a = @p_a AND b = @p_b'.
            return " WHERE " + string.Join(" AND ", Keys.Select(x => x.C.Name + " = @p_" + x.C.Name));
        }

        public string GetRecord()
        {
            return "SELECT " + string.Join(", ", _columns.Select(x => x.C.Name)) + " FROM " + _table + Where();
        }

        public void Insert(IDbContext ctx, object record, bool isAuditLog)
        {
            var cols = _columns.Where(x => !x.C.IsIdentity).ToList();
            Prepare(ctx, "INSERT INTO " + _table + " (" + string.Join(", ", cols.Select(x => x.C.Name)) + ") VALUES ("
                + string.Join(", ", cols.Select(x => "@p_" + x.C.Name)) + ")", record, cols);
        }

        public void Update(IDbContext ctx, object record, bool isAuditLog)
        {
            var cols = _columns.Where(x => !x.C.IsPrimaryKey && !x.C.IsIdentity).ToList();
            // Keys are left out of SET but appended to the parameters, because the WHERE clause
            // names them too.
            Prepare(ctx, "UPDATE " + _table + " SET " + string.Join(", ", cols.Select(x => x.C.Name + " = @p_" + x.C.Name))
                + Where(), record, cols.Concat(Keys));
        }

        /// <summary>A null record (key not found) deletes nothing.</summary>
        public void Delete(IDbContext ctx, object record, bool isAuditLog)
        {
            Prepare(ctx, "DELETE FROM " + _table + Where(), record, Keys);
        }

        /// <summary>Sets the command and its parameters; a nullable column's default value goes as NULL.</summary>
        private static void Prepare(IDbContext ctx, string sql, object record, IEnumerable<(PropertyInfo P, ColumnAttribute C)> cols)
        {
            // The text is set first because setting CommandText clears the parameters, so any
            // added before it would be lost.
            ctx.CommandText = sql;
            foreach (var x in cols)
            {
                object value = record == null ? null : x.P.GetValue(record, null);
                // So Pasien.TglLahir left at DateTime.MinValue goes as NULL. A reference type's
                // default is null, so a non-null string is never changed.
                if (x.C.IsNullable && value != null && value.Equals(Default(x.P.PropertyType))) value = null;
                ctx.Add("@p_" + x.C.Name, value);
            }
        }

        /// <summary>Fills every mapped property from the column of its Name, converted to the property's type.</summary>
        public object DataRowToObject(DataRow row, object obj)
        {
            foreach (var x in _columns)
            {
                object value = row[x.C.Name];
                // A NULL cell gives the type's default, so a NULL TglLahir reads as
                // DateTime.MinValue and is written back as NULL. A column missing from the row
                // makes the DataRow indexer throw.
                x.P.SetValue(obj, value == DBNull.Value ? Default(x.P.PropertyType) : Convert.ChangeType(value, x.P.PropertyType), null);
            }
            return obj;
        }

        private static object Default(Type type)
        {
            return type.IsValueType ? Activator.CreateInstance(type) : null;
        }
    }
}
