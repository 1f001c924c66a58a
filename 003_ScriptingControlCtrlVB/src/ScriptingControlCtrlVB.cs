using System;
using System.ComponentModel;
using System.Web.UI;
using System.Web.UI.WebControls;
 
namespace ScriptingControlCtrlVB
{
	[DefaultProperty("Text"), 
	ToolboxData("<{0}:ScriptingControlCtrlVB runat=server></{0}:ScriptingControlCtrlVB>")]
	public class ScriptingControlCtrlVB : System.Web.UI.WebControls.WebControl
	{
		public ScriptingControlCtrlVB()
		{
			this.Load += new System.EventHandler(this.ScriptingControlCtrlVB_Load);
		}
 
		protected override void Render(HtmlTextWriter output)
		{
			// call alert dialog window by clicking user control visible area
			// the dialog window is created with registration of custom client script object
			// as a button OnClick event is overriden for a control by using AddAttribute
			output.AddAttribute("onClick", "__doAlert();");
 			
			// render control
			output.RenderBeginTag("span");
			// render the scripting level supported by the browser
			output.Write("Browser name = " + this.Page.Request.Browser.Type +
				" JavaScript = " + this.Page.Request.Browser.JavaScript.ToString() + 
				" VBScript = " + this.Page.Request.Browser.VBScript.ToString() +
				" EcmaScriptVersion = " + this.Page.Request.Browser.EcmaScriptVersion.ToString());
			output.RenderEndTag();
		}
 
		// register client script objects
		private void ScriptingControlCtrlVB_Load(object sender, System.EventArgs e)
		{
			// register STANDARD client script object.
			// it creates dialog window immediately
			this.Page.RegisterStartupScript("Script1", "<script language=JavaScript> alert(\"startup script\"); </script>");
			// register CUSTOM Client Script Object and client script function that interprets it
			// that Object will create dialog window when you ask 
			this.Page.RegisterClientScriptBlock("ClientScript1", 
                "<script language=\"javascript\"> function __doAlert() {alert(\"I've been clicked\");} </script>");
			// register CUSTOM Client Script Object and client script function that interprets it
			// that client script Object will ask you about agreement on submitting a hosting web-page after doing something on client
			this.Page.RegisterClientScriptBlock("MyOnSubmitScript", 
                "<script language=\"javascript\"> function __ChooseToSubmit() {if (window.prompt (\"Enter Y to allow submit\") == \"Y\") return true; return false; } </script>");
			// register attribute of hosting page as a function that calls registered client script object defined above
			this.Page.RegisterOnSubmitStatement("SubmitScript", "return __ChooseToSubmit();");
		}
 	}
}
