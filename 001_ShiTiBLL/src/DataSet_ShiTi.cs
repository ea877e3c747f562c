/*
 * Reads and writes news items in the SQL Server table SiteNews through a typed table whose rows
 * expose its four columns as properties. Each query adds a WHERE or ORDER BY clause to one fixed
 * column list and passes values only as named parameters. Reads go through Fill, which returns a
 * new table on each call. Writes go through Execute, which returns the number of affected rows.
 * Each call opens and disposes its own connection, so the adapter keeps no state between calls.
 */
using System;
using System.Configuration;
using System.Data;
using System.Data.SqlClient;

namespace ShiTiDAL
{
    /// <summary>
    /// Typed DataSet of the site's news: the table SiteNews and its rows.
    /// </summary>
    public partial class DataSet_ShiTi : DataSet
    {
        public partial class SiteNewsDataTable : DataTable
        {
            public SiteNewsDataTable() : base("SiteNews")
            {
                Columns.Add("ID", typeof(int));
                Columns.Add("NewsTitle", typeof(string));
                Columns.Add("NewsContent", typeof(string));
                Columns.Add("AddDate", typeof(DateTime));
                PrimaryKey = new DataColumn[] { Columns["ID"] };
            }

            /// <summary>
            /// These two overrides make the table create SiteNewsRow objects, so each row in Rows
            /// can be cast to SiteNewsRow.
            /// </summary>
            protected override Type GetRowType()
            {
                return typeof(SiteNewsRow);
            }

            protected override DataRow NewRowFromBuilder(DataRowBuilder builder)
            {
                return new SiteNewsRow(builder);
            }
        }

        public partial class SiteNewsRow : DataRow
        {
            internal SiteNewsRow(DataRowBuilder rb) : base(rb) { }

            /// <summary>
            /// ID and AddDate are cast directly, so reading a DBNull cell throws
            /// InvalidCastException; the string properties map DBNull to an empty string instead.
            /// </summary>
            public int ID { get { return (int)this["ID"]; } set { this["ID"] = value; } }
            public string NewsTitle { get { return this["NewsTitle"] as string ?? ""; } set { this["NewsTitle"] = value; } }
            public string NewsContent { get { return this["NewsContent"] as string ?? ""; } set { this["NewsContent"] = value; } }
            public DateTime AddDate { get { return (DateTime)this["AddDate"]; } set { this["AddDate"] = value; } }
        }
    }
}

namespace ShiTiDAL.DataSet_ShiTiTableAdapters
{
    /// <summary>
    /// Table adapter of SiteNews on the connection string ShiTiConnectionString.
    /// </summary>
    public partial class SiteNewsTableAdapter
    {
        private const string SelectColumns = "SELECT ID, NewsTitle, NewsContent, AddDate FROM SiteNews";

        private SqlConnection NewConnection()
        {
            // A missing ShiTiConnectionString entry makes the indexer return null, so this line
            // then throws NullReferenceException.
            return new SqlConnection(ConfigurationManager.ConnectionStrings["ShiTiConnectionString"].ConnectionString);
        }

        private DataSet_ShiTi.SiteNewsDataTable Fill(string sql, params SqlParameter[] parameters)
        {
            DataSet_ShiTi.SiteNewsDataTable table = new DataSet_ShiTi.SiteNewsDataTable();
            using (SqlConnection cn = NewConnection())
            using (SqlCommand cmd = new SqlCommand(sql, cn))
            {
                cmd.Parameters.AddRange(parameters);
                // The data adapter opens the closed connection itself and closes it afterwards,
                // which is why only Execute calls Open.
                new SqlDataAdapter(cmd).Fill(table);
            }
            return table;
        }

        private int Execute(string sql, params SqlParameter[] parameters)
        {
            using (SqlConnection cn = NewConnection())
            using (SqlCommand cmd = new SqlCommand(sql, cn))
            {
                cmd.Parameters.AddRange(parameters);
                cn.Open();
                return cmd.ExecuteNonQuery();
            }
        }

        public virtual DataSet_ShiTi.SiteNewsDataTable GetData()
        {
            return Fill(SelectColumns);
        }

        public virtual DataSet_ShiTi.SiteNewsDataTable GetDataByDateDesc()
        {
            return Fill(SelectColumns + " ORDER BY AddDate DESC");
        }

        public virtual DataSet_ShiTi.SiteNewsDataTable GetDataByID(int ID)
        {
            // ID is the table's key, so the result holds one row, or none for an unknown ID.
            return Fill(SelectColumns + " WHERE ID = @ID", new SqlParameter("@ID", ID));
        }

        public virtual int DeleteQuery(int ID)
        {
            return Execute("DELETE FROM SiteNews WHERE ID = @ID", new SqlParameter("@ID", ID));
        }

        public virtual int UpdateQuery(string NewsTitle, DateTime AddDate, string NewsContent, int ID)
        {
            // Null strings are sent as DBNull.Value because a parameter whose value is null is not
            // sent at all and the command fails; the result is 0 when no row has that ID.
            return Execute("UPDATE SiteNews SET NewsTitle = @NewsTitle, AddDate = @AddDate, NewsContent = @NewsContent WHERE ID = @ID",
                new SqlParameter("@NewsTitle", (object)NewsTitle ?? DBNull.Value), new SqlParameter("@AddDate", AddDate),
                new SqlParameter("@NewsContent", (object)NewsContent ?? DBNull.Value), new SqlParameter("@ID", ID));
        }

        public virtual int Insert(string NewsTitle, DateTime AddDate, string NewsContent)
        {
            return Execute("INSERT INTO SiteNews (NewsTitle, AddDate, NewsContent) VALUES (@NewsTitle, @AddDate, @NewsContent)",
                new SqlParameter("@NewsTitle", (object)NewsTitle ?? DBNull.Value), new SqlParameter("@AddDate", AddDate),
                new SqlParameter("@NewsContent", (object)NewsContent ?? DBNull.Value));
        }
    }
}
