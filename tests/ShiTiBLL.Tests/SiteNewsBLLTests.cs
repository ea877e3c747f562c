/*
 * Exercises SiteNewsBLL's insert, read, update and delete against a live table, finding a new
 * row's ID by searching the whole table for its random title. Each test deletes the rows it adds
 * in a finally block, so a failed assertion does not leave them behind. Reading a missing ID gives
 * a blank item with ID 0 and empty strings, and update and delete then return false.
 */
using System;
using System.Linq;
using ShiTiBLL;
using ShiTiDAL;
using Xunit;

// ShiTiBLL.SiteNewsBLL over ShiTiDAL's SiteNews table adapter, on the shared SQL Server stand-in
// (127.0.0.1:14330; run ./site.sh start or serve first).
public class SiteNewsBLLTests
{
    readonly SiteNewsBLL bll = new SiteNewsBLL();

    /// <summary>
    /// Appends the first 8 hex digits of a new GUID, so "t" becomes 9 characters and collisions
    /// with existing titles are unlikely.
    /// </summary>
    static string Unique(string prefix) { return prefix + Guid.NewGuid().ToString("N").Substring(0, 8); }

    static DataSet_ShiTi.SiteNewsRow[] Rows(DataSet_ShiTi.SiteNewsDataTable t) { return t.Rows.Cast<DataSet_ShiTi.SiteNewsRow>().ToArray(); }

    int IdOf(string title)
    {
        // Single throws unless exactly one row has this title, which is why titles are made
        // unique.
        return Rows(bll.GetTable()).Where(r => r.NewsTitle == title).Select(r => r.ID).Single();
    }

    [Fact]
    public void InsertReadUpdateDeleteRoundTrip()
    {
        string title = Unique("t");
        var added = new SiteNews(0, "<p>内容</p>", title, new DateTime(2001, 2, 3, 4, 5, 6));
        Assert.True(bll.Insert(added));
        int id = IdOf(title);
        try
        {
            var read = bll.GetOneSiteNews(id);
            Assert.Equal((id, title, "<p>内容</p>", added.AddDate), (read.ID, read.Title, read.Content, read.AddDate));

            Assert.True(bll.UpDate(new SiteNews(id, "新", title + "x", new DateTime(2002, 1, 1))));
            read = bll.GetOneSiteNews(id);
            Assert.Equal((title + "x", "新", new DateTime(2002, 1, 1)), (read.Title, read.Content, read.AddDate));
        }
        finally
        {
            Assert.True(bll.Delete(id));
        }
        // Once deleted, the read falls back to the blank item, so its ID is 0.
        Assert.Equal(0, bll.GetOneSiteNews(id).ID);
    }

    [Fact]
    public void MissingItemReadsBlankAndCannotBeUpdatedOrDeleted()
    {
        var blank = bll.GetOneSiteNews(int.MaxValue);
        Assert.Equal((0, "", ""), (blank.ID, blank.Title, blank.Content));
        Assert.False(bll.UpDate(new SiteNews(int.MaxValue, "c", "t", DateTime.Now)));
        Assert.False(bll.Delete(int.MaxValue));
    }

    [Fact]
    public void TableByDateDescPutsNewestFirst()
    {
        string older = Unique("o"), newer = Unique("n");
        Assert.True(bll.Insert(new SiteNews(0, "", older, new DateTime(2997, 1, 1))));
        Assert.True(bll.Insert(new SiteNews(0, "", newer, new DateTime(2997, 1, 2))));
        try
        {
            var titles = Rows(bll.GetTableByDateDesc()).Select(r => r.NewsTitle).ToList();
            // Requires newer to be present and listed before older; a missing older gives index -1
            // and fails the comparison.
            Assert.True(titles.IndexOf(newer) >= 0 && titles.IndexOf(newer) < titles.IndexOf(older));
            var dates = Rows(bll.GetTableByDateDesc()).Select(r => r.AddDate).ToList();
            // Compares the whole list with a descending sort of itself, so any pair out of order
            // fails.
            Assert.Equal(dates.OrderByDescending(d => d), dates);
        }
        finally
        {
            bll.Delete(IdOf(older));
            bll.Delete(IdOf(newer));
        }
    }
}
