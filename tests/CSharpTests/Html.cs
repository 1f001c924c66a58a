using System;
using System.IO;
using System.Reflection;
using System.Linq;
using System.Text.RegularExpressions;
using System.Web.UI;

// Renders controls outside a request and reads what the pages show.
static class Html
{
    public static string Render(Control control)
    {
        new Page().Controls.Add(control);
        var writer = new StringWriter();
        control.RenderControl(new HtmlTextWriter(writer));
        return writer.ToString();
    }

    // Sets a new control up once its view state is tracked, as Page_Load does, and returns another
    // control that has loaded the view state it saved, as on the post back that follows.
    public static T PostedBack<T>(Action<T> setUp) where T : Control, new()
    {
        const BindingFlags flags = BindingFlags.Instance | BindingFlags.NonPublic;
        T first = new T(), posted = new T();
        typeof(Control).GetMethod("TrackViewState", flags).Invoke(first, null);
        setUp(first);
        typeof(Control).GetMethod("LoadViewState", flags).Invoke(posted, new[] { typeof(Control).GetMethod("SaveViewState", flags).Invoke(first, null) });
        return posted;
    }

    // The texts of the cells that render green.
    public static string[] GreenCells(string html) =>
        Regex.Matches(html, @"<td[^>]*green[^>]*>(\w+)<").Cast<Match>().Select(m => m.Groups[1].Value).ToArray();
}
