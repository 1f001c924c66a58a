using System.IO;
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

    // The texts of the cells that render green.
    public static string[] GreenCells(string html) =>
        Regex.Matches(html, @"<td[^>]*green[^>]*>(\w+)<").Cast<Match>().Select(m => m.Groups[1].Value).ToArray();
}
