/*
 * Checks what sample web controls render and how they behave. The first two tests render controls
 * in memory through Html.Render, and one of them also fires a post-back event and reads the green
 * cells from the output. The third fetches a served example page over HTTP, so it fails unless
 * EXAMPLES_URL is set.
 */
using System;
using System.Drawing;
using System.Net;
using System.Text.RegularExpressions;
using SimplestWebControlVB;
using TableWebControlCtrl;
using Xunit;

public class ControlTests
{
    [Fact]
    public void SimplestControlsShowTheirTextInTheirColour()
    {
        var ctrl = new SimplestWebControlCtrlVB { Text = "Hello", ForeColor = Color.Red };
        // The class is qualified with its namespace, which has the same name as the class.
        var plain = new SimplestWebControlVB.SimplestWebControlVB { Text = "Hi", ForeColor = Color.Blue };
        Assert.Equal("<span style=\"color:Red;\">Hello</span>", Html.Render(ctrl));
        Assert.Equal("<span style=\"color:Blue;\">Hi</span>", Html.Render(plain));
    }

    [Fact]
    public void TableWebControlCtrlCSClickReachesTheEventAndTurnsTheCellGreen()
    {
        var table = new TableWebControlCtrlCS { Rows = 12 };
        string clicked = null;
        table.TableCellClicked += (row, column) => clicked = row + "," + column;
        // Before any click, no cell renders green.
        Assert.Empty(Html.GreenCells(Html.Render(table)));

        // The test expects "R12C3" to reach the handler as row 12 and column 3, which the handler
        // joins as "12,3".
        table.RaisePostBackEvent("R12C3");

        Assert.Equal("12,3", clicked);
        Assert.Equal(new[] { "R12C3" }, Html.GreenCells(Html.Render(table)));
        // Rows and Columns set on the first load stay after a post back.
        Assert.Equal(20, Regex.Matches(Html.Render(Html.PostedBack<TableWebControlCtrlCS>(t => { t.Rows = 4; t.Columns = 5; })), "<td").Count);
    }

    // Through the example page that ./test.sh serves at EXAMPLES_URL: the control needs a real request.
    [Fact]
    public void ScriptingControlShowsTheBrowsersScriptingAndRegistersItsScripts()
    {
        var url = Environment.GetEnvironmentVariable("EXAMPLES_URL");
        Assert.False(string.IsNullOrEmpty(url), "EXAMPLES_URL is not set: run ./test.sh, which serves the examples");
        using (var client = new WebClient())
        {
            // The test expects the page's browser detection to report this user agent as IE6, with
            // JavaScript and VBScript both true.
            client.Headers[HttpRequestHeader.UserAgent] = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1)";
            var page = client.DownloadString(url + "ScriptingControlCtrlVB.aspx");
            Assert.Matches("<span onClick=\"__doAlert\\(\\);\">Browser name = IE6 JavaScript = True VBScript = True EcmaScriptVersion = [0-9.]+</span>", page);
            Assert.Contains("alert(\"startup script\");", page);
            Assert.Contains("function __doAlert() {alert(\"I've been clicked\");}", page);
            Assert.Contains("function __ChooseToSubmit()", page);
            // The form's onsubmit must call WebForm_OnSubmit, and that function must return
            // __ChooseToSubmit(), so the registered submit script decides whether the form posts.
            Assert.Matches("onsubmit=\"[^\"]*WebForm_OnSubmit", page);
            Assert.Matches(new Regex(@"WebForm_OnSubmit = function \(\) \{\s*return __ChooseToSubmit\(\);"), page);
        }
    }
}
