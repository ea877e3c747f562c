/*
 * Business-layer access to site news records over a typed dataset table adapter, marked as a data
 * object so data-source controls can bind to its select methods. Reads either return the adapter's
 * data tables directly or copy the first matching row into a plain SiteNews object. Writes pass
 * SiteNews fields to adapter queries and report success only when exactly one row was affected.
 * The adapter is created on first use and then shared by every method of the same instance.
 */
using System;
using System.Data;
using System.ComponentModel;
using ShiTiDAL;
using ShiTiDAL.DataSet_ShiTiTableAdapters;

namespace ShiTiBLL
{
    [DataObject(true)]
    public class SiteNewsBLL
    {
        /// <summary>
        /// Stays null until the Adapter getter is first read.
        /// </summary>
        private SiteNewsTableAdapter _Adapter;

        public SiteNewsTableAdapter Adapter
        {
            get
            {
                if (_Adapter == null)
                {
                    _Adapter = new SiteNewsTableAdapter();
                }
                return _Adapter;
            }
        }

        /// <summary>
        /// Flagged as the default select method offered to data-source designers.
        /// </summary>
        [DataObjectMethod(DataObjectMethodType.Select, true)]
        public DataSet_ShiTi.SiteNewsDataTable GetTable()
        {
            return Adapter.GetData();
        }
        
        [DataObjectMethod(DataObjectMethodType.Select, false)]
        public DataSet_ShiTi.SiteNewsDataTable GetTableByDateDesc()
        {
            return Adapter.GetDataByDateDesc();
        }

        public SiteNews GetOneSiteNews(int ID)
        {
            DataSet_ShiTi.SiteNewsDataTable dt = Adapter.GetDataByID(ID);

            // A missing record yields a default SiteNews with ID 0 rather than null, so callers
            // check ID to detect "not found".
            if (dt == null || dt.Rows == null || dt.Rows.Count == 0)
            {
                return new SiteNews();
            }

            SiteNews sn = new SiteNews();
            // Only the first row is read; any further rows returned for the ID are ignored.
            DataSet_ShiTi.SiteNewsRow row = (DataSet_ShiTi.SiteNewsRow)dt.Rows[0];
            sn.ID = row.ID;
            sn.Title = row.NewsTitle;
            sn.Content = row.NewsContent;
            sn.AddDate = row.AddDate;

            return sn;
        }

        public bool Delete(int ID)
        {
            int rows = this.Adapter.DeleteQuery(ID);

            // Zero rows (unknown ID) gives false; so would any count above one, though those rows
            // are already deleted.
            return rows == 1;
        }

        public bool UpDate(SiteNews news)
        {
            // Arguments are positional: title, date, content, then the ID that selects the row to
            // change.
            int rows = this.Adapter.UpdateQuery(news.Title, news.AddDate, news.Content, news.ID);

            return rows == 1;
        }

        public bool Insert(SiteNews news)
        {
            // news.ID is not passed, so whatever it holds is ignored on insert.
            int rows = this.Adapter.Insert(news.Title, news.AddDate, news.Content);
            return rows == 1;
        }
    }

    public class SiteNews
    {
        private int _ID;
        private string _Content;
        private DateTime _AddDate;
        private string _Title;

        public int ID
        {
            set
            {
                _ID = value;
            }
            get
            {
                return _ID;
            }
        }
        public string Content
        {
            set
            {
                _Content = value;
            }
            get
            {
                return _Content;
            }
        }
        public DateTime AddDate
        {
            set
            {
                _AddDate = value;
            }
            get
            {
                return _AddDate;
            }
        }
        public string Title
        {
            set
            {
                _Title = value;
            }
            get
            {
                return _Title;
            }
        }

        public SiteNews()
        {
            _ID = 0;
            _Title = "";
            _Content = "";
            // A new default object is stamped with the current local time.
            _AddDate = DateTime.Now;
        }

        /// <summary>
        /// Content comes before Title in this parameter list.
        /// </summary>
        public SiteNews(int ID, string Content, string Title, DateTime addDt)
        {
            _ID = ID;
            _Content = Content;
            _Title = Title;
            _AddDate = addDt;
        }
    }
}
